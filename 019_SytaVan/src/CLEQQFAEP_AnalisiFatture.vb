' Repairs and imports received electronic invoices held as deserialized FatturaElettronica
' objects. The two date sanitizers walk an invoice in place and replace every date that
' CheckFormatDt rejects with a fixed fallback, so later code only sees dates from 1900 onward with
' a real month and day. AnalizzaFatture then handles the invoice one body at a time. For each body
' it extracts header figures, resolves the supplier and its default model, and writes the purchase
' data and the imported-invoice record. It then copies the received file to a working folder to
' archive it and runs two stored procedures. Failures come back as a False result plus a ByRef
' message string, and a False from any checked step ends the loop at once.
Imports Newtonsoft.Json
Imports clsNTSRestClient
Imports clsClientRestMaggioli
Imports BNLBMENU
Imports System.IO
Imports BasicNetTalk
Imports BasicNetTalk.WCFInfo
Imports BasicNetTalk.WCFGateway
Imports System.Xml
Imports BasicNetTalk.WCF_EventLog.clsLogWCF
Imports BasicNetTalk.WCF_EventLog
Imports System.Windows.Forms
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports ZalvoLia
Imports System.Data.SqlClient

Imports BasicNetTalk.DBTools.NTSDBTools
Imports BasicNetTalk.DBTools
Imports System.Web.Services
Imports BasicNetTalk.MGRCTabelle
Imports System.Xml.Serialization
Imports ICSharpCode.SharpZipLib.Zip

Partial Public Class CLEQQFAEP
    Inherits CLE__BASE

    ''' <summary>
    ''' Funzione che verifica i queste seguenti date:
    ''' In caso di formato data errato verr mossa la data al sopraggiungere di quella di default.
    ''' * Dati Generali Documento
    ''' * Altri dati gestionali
    '''     - Dati DDT
    '''         - Data
    '''     - Dati dettaglio a lottio
    '''         - Data Scadenza
    '''         - Data produzione
    '''         - Data confezionamento
    '''             - questa difinita uguale a 0... dovrebbe essere ok
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Function AnalizzaDateXmlFornitore(ByRef objFattElettrSDI As FattElettr_1_2_1.FatturaElettronicaType, ByRef strMsg As String) As Boolean
        ' dtApp holds each date while its year, month and day are passed to CheckFormatDt; its
        ' starting value is always overwritten before it is tested.
        Dim dtApp As Date = DateSerial(1900, 1, 1)
        Dim dtAppTime As Date = Convert.ToDateTime("1900-01-01 00:00:00")
        ' Replacement for rejected dates everywhere except the document date, which gets 1 January
        ' 1970 instead; dtDefaultTime carries the same instant for the fields that hold a date and
        ' time.
        Dim dtDefault As Date = DateSerial(1900, 1, 1)
        Dim dtDefaultTime As Date = Convert.ToDateTime("1900-01-01 00:00:00")
        Dim i0 As Integer
        Dim i1 As Integer
        Dim ia As Integer
        Dim iTrasp As Integer = 0
        Dim iFatturaPrincipale As Integer = 0

        ' Any exception, such as a NullReferenceException when FatturaElettronicaBody is Nothing,
        ' lands in the Catch, which fills strMsg and lets the function return False, its default
        ' value.
        Try


            'Cedente Prestatore
            If objFattElettrSDI.FatturaElettronicaHeader.CedentePrestatore IsNot Nothing Then
                'Dati anagrafici
                If objFattElettrSDI.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici IsNot Nothing Then
                    ' Only the calendar parts are validated. A year below 1900 fails, so the Date
                    ' default of 1 January 0001 gives CheckFormatDt(1, 1, 1) = False and the field
                    ' becomes 1900-01-01.
                    dtApp = objFattElettrSDI.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.DataIscrizioneAlbo
                    If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                        objFattElettrSDI.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.DataIscrizioneAlbo = dtDefault
                    End If
                End If
            End If

            'Body
            For i0 = 0 To objFattElettrSDI.FatturaElettronicaBody.Length - 1
                'Dati generali
                If objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali IsNot Nothing Then
                    'Dati Ordine Acquisto
                    If objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiOrdineAcquisto IsNot Nothing Then
                        ' Each purchase-order reference date is checked on its own; an empty array
                        ' has upper bound -1, so the loop body never runs.
                        For i1 = 0 To objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiOrdineAcquisto.Length - 1
                            dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiOrdineAcquisto(i1).Data
                            If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                                objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiOrdineAcquisto(i1).Data = dtDefault
                            End If
                        Next
                    End If

                    'Dati generali documento
                    If objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiGeneraliDocumento IsNot Nothing Then
                        ' The document date is the only field reset to 1 January 1970 rather than
                        ' 1900, so a repaired document date stays distinguishable from the
                        ' fallback used for every other field.
                        dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiGeneraliDocumento.Data
                        If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                            objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiGeneraliDocumento.Data = DateSerial(1970, 1, 1)
                        End If
                    End If

                    'Dati contratto
                    If objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiContratto IsNot Nothing Then
                        ' Contract reference dates follow the same rule as the purchase orders:
                        ' each entry is tested independently and reset to 1900-01-01 if rejected.
                        For i1 = 0 To objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiContratto.Length - 1
                            dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiContratto(i1).Data
                            If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                                objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiContratto(i1).Data = dtDefault
                            End If
                        Next
                    End If

                    'DatiConvenzione
                    If objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiConvenzione IsNot Nothing Then
                        For i1 = 0 To objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiConvenzione.Length - 1
                            dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiConvenzione(i1).Data
                            If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                                objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiConvenzione(i1).Data = dtDefault
                            End If
                        Next
                    End If

                    'Dati Ricezione
                    If objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiRicezione IsNot Nothing Then
                        ' Receipt reference dates are checked entry by entry with the same 1900
                        ' fallback.
                        For i1 = 0 To objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiRicezione.Length - 1
                            dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiRicezione(i1).Data
                            If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                                objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiRicezione(i1).Data = dtDefault
                            End If
                        Next
                    End If

                    'Fatture elettroniche collegate
                    If objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiFattureCollegate IsNot Nothing Then
                        ' Dates of linked invoices are handled the same way, one entry at a time.
                        For i1 = 0 To objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiFattureCollegate.Length - 1
                            dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiFattureCollegate(i1).Data
                            If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                                objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiFattureCollegate(i1).Data = dtDefault
                            End If
                        Next
                    End If

                    'Ddt
                    If objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiDDT IsNot Nothing Then
                        ' Each transport document date (DataDDT) is tested and reset independently
                        ' of the others.
                        For i1 = 0 To objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiDDT.Length - 1
                            dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiDDT(i1).DataDDT
                            If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                                objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiDDT(i1).DataDDT = dtDefault
                            End If
                        Next
                    End If

                    'Dati trasporto
                    If objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiTrasporto IsNot Nothing Then
                        ' DataOraRitiro and DataOraConsegna carry a time, but only their year,
                        ' month and day are tested; a rejected value becomes 1900-01-01 at
                        ' midnight, losing whatever time it had.
                        dtAppTime = objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiTrasporto.DataOraRitiro
                        If Not CheckFormatDt(Year(dtAppTime), Month(dtAppTime), DateAndTime.Day(dtAppTime)) Then
                            objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiTrasporto.DataOraRitiro = dtDefaultTime
                        End If
                        ' DataInizioTrasporto is a plain date and uses dtDefault; the three
                        ' transport fields are checked independently of one another.
                        dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiTrasporto.DataInizioTrasporto
                        If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                            objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiTrasporto.DataInizioTrasporto = dtDefault
                        End If
                        dtAppTime = objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiTrasporto.DataOraConsegna
                        If Not CheckFormatDt(Year(dtAppTime), Month(dtAppTime), DateAndTime.Day(dtAppTime)) Then
                            objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiTrasporto.DataOraConsegna = dtDefaultTime
                        End If
                    End If

                    'Fattura principale
                    If objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.FatturaPrincipale IsNot Nothing Then
                        ' The date of the main invoice, when that element exists, falls back to
                        ' 1900-01-01.
                        dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.FatturaPrincipale.DataFatturaPrincipale
                        If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                            objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.FatturaPrincipale.DataFatturaPrincipale = dtDefault
                        End If
                    End If

                End If

                'Dati veicoli
                If objFattElettrSDI.FatturaElettronicaBody(i0).DatiVeicoli IsNot Nothing Then
                    ' DatiVeicoli sits directly on the body, outside DatiGenerali, so it is
                    ' checked even when DatiGenerali is Nothing.
                    dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiVeicoli.Data
                    If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                        objFattElettrSDI.FatturaElettronicaBody(i0).DatiVeicoli.Data = dtDefault
                    End If
                End If

                'Dati pagamento
                If objFattElettrSDI.FatturaElettronicaBody(i0).DatiPagamento IsNot Nothing Then
                    ' Payment data is two levels deep: each DatiPagamento entry may hold several
                    ' DettaglioPagamento rows, and each row has four dates checked the same way.
                    For i1 = 0 To objFattElettrSDI.FatturaElettronicaBody(i0).DatiPagamento.Length - 1
                        If objFattElettrSDI.FatturaElettronicaBody(i0).DatiPagamento(i1).DettaglioPagamento IsNot Nothing Then
                            For ia = 0 To objFattElettrSDI.FatturaElettronicaBody(i0).DatiPagamento(i1).DettaglioPagamento.Length - 1
                                dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiPagamento(i1).DettaglioPagamento(ia).DataRiferimentoTerminiPagamento
                                If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                                    objFattElettrSDI.FatturaElettronicaBody(i0).DatiPagamento(i1).DettaglioPagamento(ia).DataRiferimentoTerminiPagamento = dtDefault
                                End If
                                dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiPagamento(i1).DettaglioPagamento(ia).DataScadenzaPagamento
                                If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                                    objFattElettrSDI.FatturaElettronicaBody(i0).DatiPagamento(i1).DettaglioPagamento(ia).DataScadenzaPagamento = dtDefault
                                End If
                                dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiPagamento(i1).DettaglioPagamento(ia).DataLimitePagamentoAnticipato
                                If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                                    objFattElettrSDI.FatturaElettronicaBody(i0).DatiPagamento(i1).DettaglioPagamento(ia).DataLimitePagamentoAnticipato = dtDefault
                                End If
                                dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiPagamento(i1).DettaglioPagamento(ia).DataDecorrenzaPenale
                                If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                                    objFattElettrSDI.FatturaElettronicaBody(i0).DatiPagamento(i1).DettaglioPagamento(ia).DataDecorrenzaPenale = dtDefault
                                End If
                            Next

                        End If
                    Next
                End If

                'Dati beni servizi
                If objFattElettrSDI.FatturaElettronicaBody(i0).DatiBeniServizi IsNot Nothing Then
                    'DettaglioLinee
                    If objFattElettrSDI.FatturaElettronicaBody(i0).DatiBeniServizi.DettaglioLinee IsNot Nothing Then
                        ' For every line both period bounds are checked independently, so a valid
                        ' start date can end up beside a reset end date of 1900-01-01.
                        For i1 = 0 To objFattElettrSDI.FatturaElettronicaBody(i0).DatiBeniServizi.DettaglioLinee.Length - 1
                            dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiBeniServizi.DettaglioLinee(i1).DataInizioPeriodo
                            If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                                objFattElettrSDI.FatturaElettronicaBody(i0).DatiBeniServizi.DettaglioLinee(i1).DataInizioPeriodo = dtDefault
                            End If
                            dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiBeniServizi.DettaglioLinee(i1).DataFinePeriodo
                            If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                                objFattElettrSDI.FatturaElettronicaBody(i0).DatiBeniServizi.DettaglioLinee(i1).DataFinePeriodo = dtDefault
                            End If
                            'Altri Dati Gestionali
                            If objFattElettrSDI.FatturaElettronicaBody(i0).DatiBeniServizi.DettaglioLinee(i1).AltriDatiGestionali IsNot Nothing Then
                                ' The reference date of each AltriDatiGestionali entry on the line
                                ' is checked as well; lines without that array are skipped.
                                For ia = 0 To objFattElettrSDI.FatturaElettronicaBody(i0).DatiBeniServizi.DettaglioLinee(i1).AltriDatiGestionali.Length - 1
                                    dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiBeniServizi.DettaglioLinee(i1).AltriDatiGestionali(ia).RiferimentoData
                                    If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                                        objFattElettrSDI.FatturaElettronicaBody(i0).DatiBeniServizi.DettaglioLinee(i1).AltriDatiGestionali(ia).RiferimentoData = dtDefault
                                    End If
                                Next
                            End If
                        Next
                    End If
                End If
            Next

            ' Reached only when the whole walk ends without an exception; strMsg is left untouched
            ' on this path.
            Return True
        Catch ex As Exception
            ' The full exception text, stack trace included, goes back to the caller; with no
            ' Return in the Catch the function yields False.
            strMsg = ex.ToString
        End Try
    End Function


    ''' <summary>
    ''' Funzione che verifica i queste seguenti date:
    ''' In caso di formato data errato verr mossa la data al sopraggiungere di quella di default.
    ''' * Dati Generali Documento    
    ''' </summary>
    ''' <remarks></remarks>
    Public Overridable Function AnalizzaDateXmlFornitoreFSM10(ByRef objFattElettrSDI As FattElettr_Semplificata_1_0_1.FatturaElettronicaType, ByRef strMsg As String) As Boolean
        ' Same fallback values as AnalizzaDateXmlFornitore; in this simplified format only two
        ' dates per body are checked.
        Dim dtApp As Date = DateSerial(1900, 1, 1)
        Dim dtAppTime As Date = Convert.ToDateTime("1900-01-01 00:00:00")
        Dim dtDefault As Date = DateSerial(1900, 1, 1)
        Dim dtDefaultTime As Date = Convert.ToDateTime("1900-01-01 00:00:00")
        Dim i0 As Integer
        Dim i1 As Integer
        Dim ia As Integer
        Dim iTrasp As Integer = 0
        Dim iFatturaPrincipale As Integer = 0

        ' DatiGenerali is read on each body without a Nothing test, so a body lacking it raises an
        ' exception that ends in the Catch with a False result.
        Try

            'Body
            For i0 = 0 To objFattElettrSDI.FatturaElettronicaBody.Length - 1
                'Dati generali documento
                If objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiGeneraliDocumento IsNot Nothing Then
                    dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiGeneraliDocumento.Data
                    If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                        ' As in the full format, a rejected document date becomes 1 January 1970
                        ' rather than the 1900 fallback.
                        objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiGeneraliDocumento.Data = DateSerial(1970, 1, 1)
                    End If
                End If
                ' The date of the corrected invoice, when that element is present, falls back to
                ' 1900-01-01.
                If objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiFatturaRettificata IsNot Nothing Then
                    dtApp = objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiFatturaRettificata.DataFR
                    If Not CheckFormatDt(Year(dtApp), Month(dtApp), DateAndTime.Day(dtApp)) Then
                        objFattElettrSDI.FatturaElettronicaBody(i0).DatiGenerali.DatiFatturaRettificata.DataFR = dtDefault
                    End If
                End If
            Next

            ' True means every body was walked; dates already valid are left exactly as they were.
            Return True
        Catch ex As Exception
            ' An exception stops the walk, so bodies after the failing one keep their dates
            ' unchecked, while changes already made to earlier bodies remain in the object.
            strMsg = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Accepts a calendar date only if year is from 1900 to Date.MaxValue.Year (9999), month is 1
    ''' to 12 and day exists in that month. Examples: (2024, 2, 29) is True; (2023, 2, 29) is False
    ''' because February 2023 has 28 days; (1899, 12, 31) is False.
    ''' </summary>
    Public Overridable Function CheckFormatDt(ByVal year As Integer, ByVal month As Integer, ByVal day As Integer) As Boolean
        CheckFormatDt = False
        ' The AndAlso order matters: Date.DaysInMonth throws for a month outside 1 to 12 or a year
        ' outside 1 to 9999, so the year and month tests must short-circuit before it runs; day >=
        ' 1 then rejects zero or negative days.
        If year <= Date.MaxValue.Year AndAlso year >= 1900 AndAlso month >= 1 AndAlso month <= 12 AndAlso Date.DaysInMonth(year, month) >= day AndAlso day >= 1 Then
            CheckFormatDt = True
        End If
    End Function

    Public Overridable Function AnalizzaFatture(objFattElettr As FattElettr_1_2_1.FatturaElettronicaType, nomeFattura As String, bLotto As Boolean, streamFile() As Byte, pathFile As String, notifica As DatiNotificheSdi, serieDoc As String, ByRef numFattImportate As Integer, ByRef strErrore As String, idSdi As String, versioneTracciato As String, dataArrivoMail As Date, fatturaPassivaNote As String, ByVal idProvider As String, ByVal idDocProvider As String, ByRef strLog As String) As Boolean
        ' Passes Nothing for the ByRef id, so the id of the last general-data row written is
        ' discarded; everything else is forwarded unchanged.
        Return AnalizzaFatture(objFattElettr, nomeFattura, bLotto, streamFile, pathFile, notifica, serieDoc, numFattImportate, strErrore, idSdi, versioneTracciato, dataArrivoMail, fatturaPassivaNote, idProvider, idDocProvider, strLog, Nothing)
    End Function

    ''' <summary>
    ''' idDatiGenerali ends up holding the id from the last body written by InsertXML_Acquisto, and
    ''' every such id is also appended to l_idDatiGenerali.
    ''' </summary>
    Public Overridable Function AnalizzaFatture(objFattElettr As FattElettr_1_2_1.FatturaElettronicaType, nomeFattura As String, bLotto As Boolean, streamFile() As Byte, pathFile As String, notifica As DatiNotificheSdi, serieDoc As String, ByRef numFattImportate As Integer, ByRef strErrore As String, idSdi As String, versioneTracciato As String, dataArrivoMail As Date, fatturaPassivaNote As String, ByVal idProvider As String, ByVal idDocProvider As String, ByRef strLog As String, ByRef idDatiGenerali As Integer) As Boolean

        Dim strIva As String = ""
        Dim strIdFornitore As String = ""
        Dim strCodFornitore As String = ""
        Dim strRagSocFornitore As String = ""
        Dim strRagSocFornitoreKey As String = ""
        Dim strTipoDocumento As FattElettr_1_2_1.TipoDocumentoType = Nothing
        Dim strNumDoc As String = ""
        Dim dtDataDoc As Date = #1/1/1900#
        Dim strNumRifDoc As String = ""
        Dim dtDataRifDoc As Date = #1/1/1900#
        Dim dblTotDoc As Decimal = 0
        Dim idSoggetto As Integer = 0
        Dim annoDoc As String = ""
        Dim nNumeraDoc As Integer = 0
        Dim serieValDoc As Integer = 0
        Dim nomeFileTmp As String = ""
        Dim nomeFile As String = ""
        Dim strNumRifLotto As String = ""
        Dim annoRifLotto As Integer = 0
        Dim indexBodyLotto As Integer = 0
        Dim errMessage As String = ""
        Dim strFile As String = ""
        Dim annoProtocollo As Integer = 0
        Dim numProtocollo As Integer = 0
        Dim suffissoLotto As String = ""
        Dim countAllegati As Integer = 0
        Dim idFattura As Integer = 0
        Dim modelloDefault As Integer = 0
        Dim lastIdFornitore As Integer = 0
        Dim strUseBnConto As String = "N"

        Try
            Dim msg As String = ""
            Dim drFornitore As DataRow

            Dim indexBody As Integer = Nothing
            Dim out As DataTable = Nothing
            ' Reset first so that a failure before any insert leaves the caller with 0.
            idDatiGenerali = 0

            ' One pass per body: a single invoice has one, a batch (bLotto) has several, and each
            ' becomes its own imported document. A False from any checked step returns at once;
            ' work done for bodies on earlier passes is not undone here.
            For indexBody = 0 To objFattElettr.FatturaElettronicaBody.Length - 1
                ' Fills the locals declared above with this body's supplier identity, document
                ' type, number, date, referenced document and total; these locals are shared
                ' across passes and overwritten each time.
                If Not GetDatiFattura(objFattElettr, indexBody, strIva, strIdFornitore, strCodFornitore, strRagSocFornitore, strRagSocFornitoreKey,
                                strTipoDocumento, strNumDoc, dtDataDoc, strNumRifDoc, dtDataRifDoc, dblTotDoc, versioneTracciato, strErrore) Then Return False

                ' Built from the whole invoice object rather than the body index, so the same row
                ' is passed on every pass.
                drFornitore = GetInfoAngarficaFornitore(objFattElettr)
                ' Resolves the business-side data from the supplier and document: subject id (0
                ' when none), document year, numbering and value series, plus log text in strLog.
                If Not DeterminaDatiBusiness(strCodFornitore, strRagSocFornitore, strRagSocFornitoreKey, strIdFornitore, strIva, strTipoDocumento, strNumDoc, dtDataDoc.ToString, strNumRifDoc, idSoggetto, annoDoc, nNumeraDoc, serieValDoc, drFornitore, strLog) Then Return False
                ' Any text left in strLog is written to the import log against this invoice name
                ' and SdI id.
                If strLog.Trim <> "" Then
                    oCldFaep.ScriviLog(nomeFattura, idSdi, "Associazione conto business", strLog)
                End If

                'DAL MODELLO DEFAULT
                If idSoggetto = 0 Then
                    ' With no resolved supplier there is no default model to look up.
                    modelloDefault = 0
                ElseIf lastIdFornitore <> idSoggetto Then
                    ' The lookup runs only when the supplier differs from the last one looked up,
                    ' so consecutive bodies from one supplier share a single query; otherwise
                    ' modelloDefault keeps the value left by the previous pass.
                    modelloDefault = oCldFaep.GetModelloDefault(Me.strDittaCorrente, idSoggetto, annoDoc, strUseBnConto)
                    lastIdFornitore = idSoggetto
                End If


                ' Batch bodies get names derived from the batch name with a 1-based suffix.
                ' Example: nomeFattura "ABC" and indexBody 1 give suffissoLotto "_2", nomeFile
                ' "ABC_2" and nomeFileTmp "ABC_2.xml".
                If bLotto Then
                    suffissoLotto = "_" & (indexBody + 1).ToString
                    nomeFile = nomeFattura & suffissoLotto
                    ' The directory of pathFile is joined only to be stripped again by
                    ' GetFileName, so just the bare name ending in .xml remains.
                    nomeFileTmp = System.IO.Path.GetFileName(System.IO.Path.GetDirectoryName(CLN__STD.NTSCStr(pathFile)) & "\" & (nomeFile & ".xml"))
                    ' The batch reference fields record this body's document number, the year of
                    ' its document date and its 1-based position.
                    strNumRifLotto = strNumDoc
                    annoRifLotto = dtDataDoc.Year
                    indexBodyLotto = indexBody + 1
                Else
                    ' A single invoice keeps its own name and the file name of pathFile; the batch
                    ' fields get a single space, year 0 and position 0.
                    nomeFile = nomeFattura
                    nomeFileTmp = System.IO.Path.GetFileName(CLN__STD.NTSCStr(pathFile))
                    strNumRifLotto = " "
                    annoRifLotto = 0
                    indexBodyLotto = 0
                End If
                ' The protocol year is the year of the mail arrival date, or the current year when
                ' that date has year 1, as an unset Date does.
                annoProtocollo = IIf(CLN__STD.NTSCDate(dataArrivoMail).Year <> 1, CLN__STD.NTSCDate(dataArrivoMail).Year, Now.Year)
                ' A new protocol number for that year is read once per body, before the invoice
                ' record that carries it is written.
                Call oCldFaep.LeggiNuovoIdProtocollo(strDittaCorrente, annoProtocollo, numProtocollo)
                ' The flag becomes "A" only when bDittaCorrentePA is False and idSoggetto is not
                ' 0; in every other case it stays "N".
                Dim flagAttesaApp As String = "N"
                If bDittaCorrentePA = False Then 'NON e' la ditta delle fatture attive
                    If (idSoggetto <> 0) Then
                        flagAttesaApp = "A"
                    End If
                End If

                countAllegati = 0
                If objFattElettr.FatturaElettronicaBody(indexBody).Allegati IsNot Nothing Then
                    ' Comparing Length with Nothing compares it with 0 for an Integer, so an empty
                    ' array leaves the count at 0.
                    If objFattElettr.FatturaElettronicaBody(indexBody).Allegati.Length > Nothing Then
                        countAllegati = objFattElettr.FatturaElettronicaBody(indexBody).Allegati.Length
                    End If
                End If

                ' Writes this body's purchase data and returns its new id in idDatiGenerali; on
                ' failure the error text is handed back and the loop ends.
                If Not ocleBusf.InsertXML_Acquisto(objFattElettr, indexBody, idDatiGenerali, errMessage) Then
                    strErrore = errMessage
                    Return False
                Else
                    ' The class-level list l_idDatiGenerali gains one id for each body written
                    ' successfully.
                    l_idDatiGenerali.Add(idDatiGenerali)
                End If

                ' bNatura6 becomes True when any summary line has a natura accepted by chekN6; the
                ' scan stops at the first match.
                Dim bNatura6 As Boolean = False
                ' DatiBeniServizi itself is read without a Nothing test; only DatiRiepilogo is
                ' guarded.
                If objFattElettr.FatturaElettronicaBody(indexBody).DatiBeniServizi.DatiRiepilogo IsNot Nothing Then
                    For iNRiep As Integer = 0 To objFattElettr.FatturaElettronicaBody(indexBody).DatiBeniServizi.DatiRiepilogo.Length - 1
                        If chekN6(objFattElettr.FatturaElettronicaBody(indexBody).DatiBeniServizi.DatiRiepilogo(iNRiep).Natura) Then
                            bNatura6 = True
                            Exit For
                        End If
                    Next
                End If

                ' Writes the imported-invoice record with every figure gathered on this pass. For
                ' a batch body the batch name goes in as parent, for a single invoice Nothing is
                ' passed; serieDoc appears in two argument positions.
                If Not oCldFaep.ScriviFatturaElettrImportata(strDittaCorrente, nomeFile, IIf(bLotto, nomeFattura, Nothing), idSdi, strNumRifLotto, annoRifLotto, indexBodyLotto, strIva, strIdFornitore, strCodFornitore, strRagSocFornitore, strRagSocFornitoreKey,
               idSoggetto, strTipoDocumento.ToString, annoDoc, strNumDoc, nNumeraDoc, serieDoc, dtDataDoc, strNumRifDoc, serieValDoc, serieDoc, dtDataRifDoc, dblTotDoc, CLN__STD.NTSCDate(dataArrivoMail),
                 flagAttesaApp, "N", nomeFileTmp, CLN__STD.NTSCStr(versioneTracciato), CLN__STD.NTSCStr(fatturaPassivaNote), idProvider, idDocProvider, annoProtocollo, numProtocollo, notifica, countAllegati, idDatiGenerali, bNatura6, modelloDefault, strErrore) Then Return False


                ' The batch file itself is recorded only once, on the first body, with the full
                ' received bytes.
                If bLotto And indexBody = 0 Then
                    If Not oCldFaep.ScriviLottoImportato(nomeFattura, idSdi, streamFile, CLN__STD.NTSCStr(pathFile), idProvider, idDocProvider, CLN__STD.NTSCStr(versioneTracciato), strErrore) Then Return False
                End If

                ' Batch bodies get a generated attachment name built from pathFile and the suffix;
                ' a single invoice keeps the name taken from pathFile.
                If bLotto = True Then
                    nomeFileTmp = GeneraNomeFileAllegatoLotto(pathFile, suffissoLotto)
                End If
                ' The working copy goes to oApp.AscDir under the bare file name; strFile is also
                ' the path that the Finally block deletes.
                strFile = System.IO.Path.Combine(oApp.AscDir, System.IO.Path.GetFileName(nomeFileTmp))
                ' The whole received byte stream is written, so each body of a batch gets a file
                ' with the same bytes under its own name.
                File.WriteAllBytes(strFile, streamFile)

                ' Archives the working copy for this body, linked to idDatiGenerali; it has to run
                ' before the batch copy is deleted on the next line.
                If Not ArchiviaAutomaticamenteInBF(nomeFile, idSdi, strFile, idDatiGenerali, strErrore) Then Return False
                ' Batch copies are removed at once because the next pass reassigns strFile; the
                ' single-invoice copy is left for the Finally block.
                If bLotto Then System.IO.File.Delete(strFile)

                ' The two stored procedures run in this order for each body, after the record is
                ' written; a failure is logged against the invoice and ends the import with
                ' strErrore set by the call.
                If Not oCldFaep.CallSpRegistrazionePrimaNota(nomeFile, idSdi, strErrore) Then
                    oCldFaep.ScriviLog(nomeFattura, idSdi, "Errore call sp_per", strErrore)
                    Return False
                End If

                If Not oCldFaep.CallSpPer(nomeFile, idSdi, strErrore) Then
                    oCldFaep.ScriviLog(nomeFattura, idSdi, "Errore call sp_per", strErrore)
                    Return False
                End If

                ' Counted only after every step for this body succeeded; the ByRef counter is
                ' added to, never reset, so it keeps accumulating across calls that pass the same
                ' variable.
                numFattImportate += 1
            Next
            ' Reached only when every body has been imported.
            Return True
        Catch ex As Exception
            ' The full exception text goes back in strErrore, and the function then returns False,
            ' its default.
            strErrore = ex.ToString
        Finally
            ' The working copy is deleted on every exit path; an empty strFile or any delete error
            ' is swallowed by the inner Catch.
            Try
                System.IO.File.Delete(strFile)
            Catch ex As Exception
            End Try
        End Try
    End Function

    ''' <summary>
    ''' True for natura N6 and for each enum member N61 through N69; any other value falls through
    ''' to End Function and returns False, the Boolean default.
    ''' </summary>
    Private Function chekN6(_natura As FattElettr_1_2_1.NaturaType) As Boolean
        If _natura = FattElettr_1_2_1.NaturaType.N6 Then Return True
        If _natura = FattElettr_1_2_1.NaturaType.N61 Then Return True
        If _natura = FattElettr_1_2_1.NaturaType.N62 Then Return True
        If _natura = FattElettr_1_2_1.NaturaType.N63 Then Return True
        If _natura = FattElettr_1_2_1.NaturaType.N64 Then Return True
        If _natura = FattElettr_1_2_1.NaturaType.N65 Then Return True
        If _natura = FattElettr_1_2_1.NaturaType.N66 Then Return True
        If _natura = FattElettr_1_2_1.NaturaType.N67 Then Return True
        If _natura = FattElettr_1_2_1.NaturaType.N68 Then Return True
        If _natura = FattElettr_1_2_1.NaturaType.N69 Then Return True

    End Function
End Class

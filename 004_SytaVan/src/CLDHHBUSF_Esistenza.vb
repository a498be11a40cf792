' Reads lookup data and existence flags from the company database and stores the bodies of
' received electronic invoices. Most methods build one SQL string from the company code and the
' record keys, run it through OpenRecordset, and read the first cell or the rows of the returned
' DataTable. Errors are wrapped in NTSException through GestError and thrown again, except in
' IsModuloCOGEAttivo, which logs through GestErr and returns False. The two invoice insert methods
' open their own connection and transaction and call a fixed sequence of Insert_ helpers for one
' body. The first helper that returns False rolls everything back. The connection is closed and
' disposed in Finally whenever one was opened, and helper error text reaches the caller's msg
' through msgTmp.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlClient
Imports Lanveren.BusinessFile.IntegrazioneSdk
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Linq

Partial Public Class CLDHHBUSF
    Inherits CLD__BASE

#Region "Visite Ispettive"

    ''' <summary>
    ''' The Boolean result only signals that the lookup ran. The answer is in bEsistente, which is
    ''' set when at least one inspection visit matches company, account, year and progressive
    ''' number.
    ''' </summary>
    Public Overridable Function VisitaIspettiva_Esistenza(codditt As String, conto As Integer, anno As Integer, progressivo As Integer, ByRef bEsistente As Boolean) As Boolean
        Dim mySQL As String = ""

        Try

            ' Resetting first means the caller's variable ends up False when nothing matches,
            ' whatever it held before the call.
            bEsistente = False
            mySQL = "SELECT COUNT(*) FROM HH_VISITE_ISPETTIVE" _
                & " WHERE codditt=" & CStrSQL(codditt) _
                & " AND hh_conto=" & conto _
                & " AND hh_anno=" & anno _
                & " AND hh_progr = " & progressivo
            ' COUNT(*) returns exactly one row even when nothing matches, so Rows(0) is always
            ' present. For example, a count of 0 leaves the flag False and a count of 2 sets it
            ' True.
            If NTSCInt(OpenRecordset(mySQL).Rows(0)(0)) > 0 Then bEsistente = True
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Follows the same counting pattern as the inspection-visit check. The key here is company,
    ''' certification code, supplier and two dates, and both dates are formatted for SQL by
    ''' CDataSQL.
    ''' </summary>
    Public Overridable Function Certificazione_Esistenza(codditt As String, datval As Date, fornitore As Integer, codhhct As String, datda As Date, ByRef bEsistente As Boolean) As Boolean
        Dim mySQL As String = ""

        Try

            bEsistente = False
            mySQL = "SELECT COUNT(*) FROM HH_CERTIF" _
                & " WHERE codditt=" & CStrSQL(codditt) _
                & " AND tb_codhhct=" & CStrSQL(codhhct) _
                & " AND tb_fornitore=" & fornitore _
                & " AND tb_datval=" & CDataSQL(datval) _
                & " AND tb_datda=" & CDataSQL(datda)
            If NTSCInt(OpenRecordset(mySQL).Rows(0)(0)) > 0 Then bEsistente = True
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
        Return False
    End Function

#End Region



    ''' <summary>
    ''' Checks whether a supplier evaluation exists for company, account and evaluation date, using
    ''' the same COUNT and flag pattern as the other existence checks.
    ''' </summary>
    Public Overridable Function ValutazioneFornitore_Esistenza(codditt As String, dat As Date, conto As Integer, ByRef bEsistente As Boolean) As Boolean
        Dim mySQL As String = ""

        Try

            bEsistente = False
            mySQL = "SELECT COUNT(*) FROM VALUTAZ" _
                & " WHERE codditt=" & CStrSQL(codditt) _
                & " AND va_conto=" & conto _
                & " AND va_datval=" & CDataSQL(dat)
            If NTSCInt(OpenRecordset(mySQL).Rows(0)(0)) > 0 Then bEsistente = True
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
        Return False
    End Function


#Region "Elenco causali no check"
    ''' <summary>
    ''' Reads a semicolon-separated list of causal codes from a company setting and turns each piece
    ''' into an integer. For example, "3;7" gives a list holding 3 and 7.
    ''' </summary>
    Public Overridable Function FattElettr_Passiva_ListaCausaliNoCheck(codditt As String) As List(Of Integer)
        Dim mySQL As String = ""
        Dim lstCausali As New List(Of Integer)
        Try
            mySQL = GetSettingBusDitt(codditt, "BNQQFAEP", "OPZIONI", ".", "TNET_CausaliPassiveNoControllo", "", "", "")
            ' A blank or whitespace-only setting returns Nothing rather than an empty list, so
            ' callers must test for Nothing.
            If mySQL.Trim = "" Then Return Nothing
            Dim elenco = mySQL.Split(";"c)
            ' Every piece from Split is added, including an empty one after a trailing semicolon,
            ' as whatever NTSCInt returns for it.
            For Each item In elenco
                lstCausali.Add(NTSCInt(item))
            Next
            Return lstCausali

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
        Return Nothing
    End Function

#End Region


    ''' <summary>
    ''' Looks the table up by TABLE_NAME only, so a table of that name in any schema counts.
    ''' </summary>
    Public Overridable Function IsTabellaEsistente(nomeTab As String) As Boolean
        Dim mySQL As String = ""
        Try
            ' The IF EXISTS ... ELSE form makes the server return one row holding either 'S' or
            ' 'N', so Rows(0) always exists.
            mySQL = "IF (EXISTS (SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = " & CStrSQL(nomeTab) & ")) SELECT 'S' ELSE SELECT 'N' "
            Return NTSCStr(OpenRecordset(mySQL).Rows(0)(0)) = "S"
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
        Return False
    End Function

#Region "Ottieni il codice alfanumerico in base al codice articolo e lotto"

    ''' <summary>
    ''' Data una ditta, il codice articolo e il numero del lotto, 
    ''' ottiene il codice alfanumerico 
    ''' </summary>
    Public Overridable Function Lotto_GetCodiceAlfanumerico(codditt As String, codart As String, lotto As Integer) As String
        Dim mySQL As String = ""
        Dim myDT As DataTable = Nothing

        Try
            'restituisce il campo alo_codalf della tabella analotti
            mySQL = "SELECT DISTINCT alo_codalf FROM analotti WHERE codditt=" & CStrSQL(codditt) & _
                    " AND alo_codart =" & CStrSQL(codart) & " AND alo_lotto =" & lotto

            myDT = OpenRecordset(mySQL)
            ' DISTINCT merges duplicate codes, but if several different codes remain only the
            ' first row is used. No row gives an empty string.
            If myDT.Rows.Count > 0 Then
                'Se lo trova, lo restituisco
                Return NTSCStr(myDT.Rows(0)(0))
            End If

            Return "" 'se non ha trovato nulla

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Returns every lot of the company with a composite key built as company, article and lot
    ''' joined by underscores. For example, company 01, article ART1 and lot 5 give "01_ART1_5". The
    ''' CAST turns the numeric lot into text so that + concatenates instead of adding.
    ''' </summary>
    Public Overridable Function Lotto_GetAll(codditt As String) As DataTable
        Dim mySQL As String = ""
        Dim myDT As DataTable = Nothing
        Try
            'primo campo: chiave della tabella analotti (codditt_codart_lotto)
            'secondo campo: codice articolo
            'terzo campo: codice del lotto
            mySQL = "SELECT codditt + '_' + alo_codart + '_' + CAST(alo_lotto AS varchar) AS cod, alo_codart, alo_lotto" _
                & " FROM analotti" _
                & " WHERE codditt=" & CStrSQL(codditt)
            Return OpenRecordset(mySQL)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
        Return Nothing
    End Function


#End Region


#Region "Leads"

    'hh_clienti_fornitori
    Public Overridable Function ClientiFornitori_GetLeadAssociato(codditt As String, codCliForn As Integer, codDest As Integer, ByRef codLead As Integer) As Boolean
        ' Looks up the lead for one customer or supplier and destination pair. codLead stays 0
        ' when there is no match, and only the first row is used when there are several. The
        ' method returns True in both cases.
        Dim mySQL As String = ""
        Dim tb As DataTable = Nothing
        Try
            codLead = 0
            mySQL = "SELECT le_codlead FROM leads" _
                         & " WHERE codditt=" & CStrSQL(codditt) _
                         & " AND le_conto=" & codCliForn _
                         & " AND le_coddest=" & codDest
            tb = OpenRecordset(mySQL)
            If tb.Rows.Count > 0 Then
                codLead = NTSCInt(tb.Rows(0)("le_codlead"))
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

    Public Overridable Function ClientiFornitori_GetAllLeads(codditt As String, codCliForn As Integer, ByRef ltLead As List(Of Integer)) As Boolean
        Dim mySQL As String = ""
        Dim tb As DataTable = Nothing
        Try
            ' A new list is created on every call, so a True result always comes with a
            ' non-Nothing list. It is empty when the account has no leads.
            ltLead = New List(Of Integer)
            ' Covers every destination of the account, and DISTINCT collapses a lead that is
            ' linked to several destinations into one entry.
            mySQL = "SELECT DISTINCT le_codlead FROM leads" _
                         & " WHERE codditt=" & CStrSQL(codditt) _
                         & " AND le_conto=" & codCliForn
            tb = OpenRecordset(mySQL)
            For Each row As DataRow In tb.Rows
                ltLead.Add(NTSCInt(row("le_codlead")))
            Next
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function


#End Region


#Region "Review - Contratti"
    ''' <summary>
    ''' Finds the highest renewal ID recorded for a contract of the company.
    ''' </summary>
    Public Overridable Function CS_GesContratti_GetMaxRinnovo(codditt As String, codContratto As Integer, ByRef idRinnovo As Integer) As Boolean
        Dim mySQL As String = ""
        Dim tb As DataTable = Nothing
        Try
            idRinnovo = 0
            ' MAX returns one row even when the contract has no renewals, with a NULL value, so
            ' idRinnovo receives whatever NTSCInt gives for it.
            mySQL = "SELECT max(nnr_rinnid) as nnr_rinnid FROM nnrinnovi" _
                         & " WHERE codditt=" & CStrSQL(codditt) _
                         & " AND nnr_numcontr=" & codContratto
            tb = OpenRecordset(mySQL)
            If tb.Rows.Count > 0 Then
                idRinnovo = NTSCInt(tb.Rows(0)("nnr_rinnid"))
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function


    ''' <summary>
    ''' Returns the header row of a contract, with all columns, selected by company and contract
    ''' number.
    ''' </summary>
    Public Overridable Function CS_Contratto(codditt As String, codContratto As Integer) As DataTable
        Dim mySQL As String = ""
        Try
            mySQL = "SELECT * FROM nncontras" _
                         & " WHERE codditt=" & CStrSQL(codditt) _
                         & " AND nnc_numcontr=" & codContratto
            Return OpenRecordset(mySQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the detail rows of the same contract from nnmovctra, keyed by company and
    ''' nnr_numcontr.
    ''' </summary>
    Public Overridable Function CS_Righe_Contratto(codditt As String, codContratto As Integer) As DataTable
        Dim mySQL As String = ""
        Try
            mySQL = "SELECT * FROM nnmovctra" _
                         & " WHERE codditt=" & CStrSQL(codditt) _
                         & " AND nnr_numcontr=" & codContratto
            Return OpenRecordset(mySQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

#End Region

#Region "Chiamate"
    ''' <summary>
    ''' Returns all columns of a service call, selected by company and op_codchia.
    ''' </summary>
    Public Overridable Function CS_Chiamata(codditt As String, codChiamata As Integer) As DataTable
        Dim mySQL As String = ""

        Try

            mySQL = "SELECT * FROM nnchiam" _
                         & " WHERE codditt=" & CStrSQL(codditt) _
                         & " AND op_codchia=" & codChiamata
            Return OpenRecordset(mySQL)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Both gates must answer 'S' for the result to be True: first the first character of the
    ''' Moduli value read from the profile's ActKey registry setting, then tb_mod_1 of tabinsg. For
    ''' example, a registry value starting with "s" and a table value of "s" both pass once
    ''' uppercased.
    ''' </summary>
    Public Overridable Function IsModuloCOGEAttivo() As Boolean
        Dim mySql As String = ""
        Try

            Dim COGEAttivo As String = NTSCStr(GetSettingReg("Business", oApp.Profilo & "\ActKey", "Moduli", ""))
            ' An empty registry value makes Substring throw. The Catch turns that into a logged
            ' error and a False result.
            COGEAttivo = COGEAttivo.Substring(0, 1).ToUpper
            If COGEAttivo = "S" Then
                ' Reset to "N" so that an empty tabinsg leaves the second gate closed.
                COGEAttivo = "N"

                mySql = "SELECT tb_mod_1 FROM tabinsg"
                Dim dtt As DataTable = OpenRecordset(mySql)
                If dtt.Rows.Count > 0 Then
                    COGEAttivo = NTSCStr(dtt.Rows(0)("tb_mod_1")).ToUpper
                End If

                If COGEAttivo = "S" Then Return True
            End If

        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
        Return False
    End Function

#Region "Controllo Apertura Fatture Semplificata"
    ''' <summary>
    ''' Returns True when at least one stored document of the company is linked to an active
    ''' extended registry record with a destination code. docContabDaProceduraAut can narrow the
    ''' check to specific documents.
    ''' </summary>
    Public Overridable Function ControlloAperturaFattureSemplificata(ByVal strDittaCorrente As String, Optional ByVal docContabDaProceduraAut As Dictionary(Of Integer, String()) = Nothing) As Boolean
        Dim mySQL As String = ""

        Try

            ' The Fnc_LANBERIA_FE_Conto function resolves each document's account and division.
            ' EXT2 matches a record for that exact non-zero division, and when the accounting
            ' module flag is 1 it also requires hh_conto to equal hh_contotm. EXT matches the same
            ' account, using division 0 when EXT2 found nothing or EXT2's division otherwise. Both
            ' joins accept only records with hh_stato 'A', and the WHERE keeps rows where either
            ' join yields a destination code.
            mySQL = " SELECT EXT.hh_coddest as an_coduffpa" _
                    & " FROM testmag F" _
                    & "   OUTER APPLY dbo.Fnc_LANBERIA_FE_Conto(F.codditt, F.tm_tipork, F.tm_anno, F.tm_serie, F.tm_numdoc,'S', 'N', 'N') As CONTO" _
                    & "  LEFT Join LANBERIA_vw_AnagraExt EXT2" _
                    & "            On CONTO.codditt = EXT2.codditt" _
                    & "        And (" _
                    & "              ( CONTO.hh_modulocogeattivo = 1 And CONTO.hh_conto = EXT2.hh_conto And CONTO.hh_conto = CONTO.hh_contotm)" _
                    & "           Or ( CONTO.hh_modulocogeattivo = 0 And CONTO.hh_conto = EXT2.hh_conto)" _
                    & "       )" _
                    & "           And EXT2.hh_destdiv = CONTO.hh_destdiv" _
                    & "           And CONTO.hh_destdiv <> 0" _
                    & "           And EXT2.hh_stato = 'A'" _
                    & "    LEFT Join LANBERIA_vw_AnagraExt EXT" _
                    & "             On CONTO.codditt=EXT.codditt" _
                    & "             And CONTO.hh_conto=EXT.hh_conto" _
                    & "       And (" _
                    & "           (EXT2.codditt Is NULL And EXT.hh_destdiv = 0)" _
                    & "           Or (EXT2.codditt Is Not NULL And EXT.hh_destdiv = CONTO.hh_destdiv)" _
                    & "       )" _
                    & "           And EXT.hh_stato = 'A'" _
                    & "     WHERE(EXT2.hh_coddest Is Not null Or EXT.hh_coddest Is Not null)" _
                    & "   And F.codditt=" & CStrSQL(strDittaCorrente)

            'Se il parametro docContabDaProceduraAut è maggiore di zero allora 
            'devo fare il controllo sulle fatture processate dalla procedura automatica
            If Not docContabDaProceduraAut Is Nothing AndAlso docContabDaProceduraAut.Count > 0 Then
                ' Each dictionary value is a string array of document type, year, series and
                ' number at indexes 0 to 3, and the keys are not used. Two entries produce " AND
                ' (F.tm_tipork = ... AND ... F.tm_numdoc = ... OR F.tm_tipork = ... )". Because
                ' AND binds tighter than OR, each document's four conditions stay grouped.
                Dim docContab As KeyValuePair(Of Integer, String())
                Dim chiave As String()
                Dim strSeparatore As String = ""
                mySQL &= " AND ("
                For Each docContab In docContabDaProceduraAut
                    chiave = docContab.Value
                    mySQL &= strSeparatore & String.Format("F.tm_tipork = {0} AND F.tm_anno = {1} AND F.tm_serie = {2} AND F.tm_numdoc = {3}", CStrSQL(chiave(0)), NTSCInt(chiave(1)), CStrSQL(chiave(2)), NTSCInt(chiave(3)))
                    ' The separator is still empty for the first entry and becomes " OR " for
                    ' every later one. With a single entry it never appears.
                    If docContabDaProceduraAut.Count > 1 Then
                        strSeparatore = " OR "
                    End If
                Next
                mySQL &= ")"
            End If

            ' Only the presence of rows matters. Their content is never read.
            Dim dtb As DataTable = OpenRecordset(mySQL)
            If dtb.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
        Return False
    End Function

#End Region

#Region "Console Email"
    ''' <summary>
    ''' Data una idEmail, mi ritorna la ditta e il messageId dalla tabella console derivante da Radicali
    ''' </summary>
    Public Overridable Function ConsoleEmail_GetCoddittMessageIdEmail(idEmail As Integer, ByRef codditt As String, ByRef messageId As String) As Boolean
        ' Looks the email up by em_id alone, with no company filter, because the company code is
        ' itself one of the outputs.
        Dim mySQL As String = ""
        Dim dttRes As System.Data.DataTable = Nothing
        Try
            ' Both outputs stay empty strings when the ID is not found, and the method still
            ' returns True.
            codditt = ""
            messageId = ""

            mySQL = "SELECT codditt, em_idmsgest FROM emails" _
              & " WHERE em_id=" & idEmail
            dttRes = OpenRecordset(mySQL)
            If dttRes.Rows.Count > 0 Then
                codditt = NTSCStr(dttRes.Rows(0)("codditt"))
                messageId = NTSCStr(dttRes.Rows(0)("em_idmsgest"))
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Function

#End Region

#Region "FATTURA SEMPLIFICATA"
    ''' <summary>
    ''' Inserisce nel database i dati del body indicato della fattura elettronica semplificata
    ''' </summary>
    ''' <param name="objFattElettr">Fattura elettronica</param>
    ''' <param name="idDatiGenerali">ID dati generali</param>
    ''' <param name="docAcquistoVendita">Documento di acquisto o vendita</param>
    ''' <param name="bodyIndex">Indice del body</param>
    ''' <param name="msg">Messaggio di errore</param>
    ''' <returns>TRUE = OK, FALSE = ERR</returns>
    Public Overridable Function Insert_FE_XMLFSM10(objFattElettr As FattElettr_Semplificata_1_0_1.FatturaElettronicaType, idDatiGenerali As Integer, docAcquistoVendita As String, bodyIndex As Integer, ByRef msg As String) As Boolean
        ' Writes one body of a simplified invoice in this order: general data, header, each goods
        ' or services line numbered from 1, one summary built from the whole line array, then the
        ' attachments. All of these run inside one transaction on connMain under the same
        ' idDatiGenerali.
        Dim connMain As DbConnection = Nothing
        Dim msgTmp As String = ""

        Try
            ' A missing body array or a bodyIndex past its end returns False before any connection
            ' is opened. msg is then changed only if msgTmp was filled.
            If Not objFattElettr.FatturaElettronicaBody Is Nothing AndAlso objFattElettr.FatturaElettronicaBody.Length > bodyIndex Then
                connMain = ApriDB()
                ApriTrans(connMain)

                If Not Insert_DatiGeneraliFSM10(objFattElettr, connMain, idDatiGenerali, bodyIndex, docAcquistoVendita, msgTmp) Then
                    AnnullaTrans()
                    Return False
                End If

                If Not Insert_FE_HeaderFSM10(objFattElettr, connMain, idDatiGenerali, bodyIndex, msgTmp) Then
                    AnnullaTrans()
                    Return False
                End If

                With objFattElettr.FatturaElettronicaBody(bodyIndex)
                    If Not .DatiBeniServizi Is Nothing Then
                        For lineIdx As Integer = 0 To .DatiBeniServizi.Length - 1
                            If Not Insert_LineaFSM10(.DatiBeniServizi(lineIdx), connMain, idDatiGenerali, msgTmp, lineIdx + 1) Then
                                AnnullaTrans()
                                Return False
                            End If
                        Next

                        ' The summary helper receives the entire line array instead of one
                        ' element, so it runs once after all lines are written.
                        If Not Insert_DatiRiepilogoFSM10(.DatiBeniServizi, connMain, idDatiGenerali, msgTmp) Then
                            AnnullaTrans()
                            Return False
                        End If
                    End If

                    If Not .Allegati Is Nothing Then
                        For attIdx As Integer = 0 To .Allegati.Length - 1
                            If Not Insert_AllegatiFSM10(.Allegati(attIdx), connMain, idDatiGenerali, msgTmp) Then
                                AnnullaTrans()
                                Return False
                            End If
                        Next
                    End If
                End With

                ' The commit happens only after every section has succeeded. Each earlier failure
                ' has already rolled back and returned.
                ChiudiTrans()
            Else
                Return False
            End If

            Return True

        Catch ex As Exception
            ' If a helper had already set msgTmp, the Finally block replaces this exception text
            ' with that message.
            msg = ex.Message
            ' IsInTrans is checked because the exception may come from ApriDB, before any
            ' transaction exists.
            If IsInTrans Then
                AnnullaTrans()
            End If
            Return False

        Finally
            ' Helper messages take priority over the exception text and are copied to msg even
            ' when the result is True.
            If msgTmp <> "" Then
                msg = msgTmp
            End If
            ' The connection opened here is closed if still open and then disposed, whichever path
            ' left the Try.
            If Not connMain Is Nothing Then
                If connMain.State <> ConnectionState.Closed Then
                    connMain.Close()
                End If
                connMain.Dispose()
            End If
        End Try

    End Function


    ''' <summary>
    ''' Inserisce nel database i dati del body indicato della fattura elettronica
    ''' </summary>
    ''' <param name="objFattElettr">Fattura elettronica</param>
    ''' <param name="idDatiGenerali">ID dati generali</param>
    ''' <param name="docAcquistoVendita">Documento di acquisto o vendita</param>
    ''' <param name="bodyIndex">Indice del body</param>
    ''' <param name="msg">Messaggio di errore</param>
    ''' <returns>TRUE = OK, FALSE = ERR</returns>
    Public Overridable Function Insert_FE_XML(objFattElettr As FattElettr_1_2_1.FatturaElettronicaType, idDatiGenerali As Integer, docAcquistoVendita As String, bodyIndex As Integer, ByRef msg As String) As Boolean
        ' Follows the same skeleton as the simplified version for a full invoice body. It writes
        ' general data and header first, then document-level pension funds, discounts, causals,
        ' linked documents, progress-of-work data, DDTs, transport, lines, summaries, payments and
        ' attachments, all in one transaction.
        Dim connMain As DbConnection = Nothing
        Dim msgTmp As String = ""

        Try
            If Not objFattElettr.FatturaElettronicaBody Is Nothing AndAlso objFattElettr.FatturaElettronicaBody.Length > bodyIndex Then
                connMain = ApriDB()
                ApriTrans(connMain)

                If Not Insert_DatiGenerali(objFattElettr, connMain, idDatiGenerali, bodyIndex, docAcquistoVendita, msgTmp) Then
                    AnnullaTrans()
                    Return False
                End If

                If Not Insert_FE_Header(objFattElettr, connMain, idDatiGenerali, bodyIndex, msgTmp) Then
                    AnnullaTrans()
                    Return False
                End If

                With objFattElettr.FatturaElettronicaBody(bodyIndex)

                    ' Each pension-fund entry is written with the same connection and general-data
                    ' ID.
                    If Not .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale Is Nothing Then
                        For cInd As Integer = 0 To objFattElettr.FatturaElettronicaBody(bodyIndex).DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale.Length - 1
                            Call Insert_DatiCassaPrevedenziale(objFattElettr.FatturaElettronicaBody(bodyIndex).DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(cInd), connMain, idDatiGenerali, msgTmp)
                        Next
                    End If

                    If Not .DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione Is Nothing Then
                        For sConto As Integer = 0 To .DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione.Length - 1
                            If Not Insert_ScontiMaggiorazioneTesta(.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione(sConto), connMain, idDatiGenerali, msgTmp) Then
                                AnnullaTrans()
                                Return False
                            End If
                        Next
                    End If

                    If Not .DatiGenerali.DatiGeneraliDocumento.Causale Is Nothing Then
                        For cInd As Integer = 0 To .DatiGenerali.DatiGeneraliDocumento.Causale.Length - 1
                            If Not Insert_Causale(.DatiGenerali.DatiGeneraliDocumento.Causale(cInd), connMain, idDatiGenerali, msgTmp) Then
                                AnnullaTrans()
                                Return False
                            End If
                        Next
                    End If

                    If Not .DatiGenerali.DatiOrdineAcquisto Is Nothing Then
                        For ordInd As Integer = 0 To .DatiGenerali.DatiOrdineAcquisto.Length - 1
                            ' Orders, contracts, agreements, receipts and related invoices all go
                            ' through Insert_DocumentiCollegati. The NomiTabelle value picks the
                            ' target for each kind.
                            If Not Insert_DocumentiCollegati(.DatiGenerali.DatiOrdineAcquisto(ordInd), connMain, idDatiGenerali, NomiTabelle.Ordini, msgTmp) Then
                                AnnullaTrans()
                                Return False
                            End If
                        Next
                    End If

                    If Not .DatiGenerali.DatiContratto Is Nothing Then
                        For conInd As Integer = 0 To .DatiGenerali.DatiContratto.Length - 1
                            If Not Insert_DocumentiCollegati(.DatiGenerali.DatiContratto(conInd), connMain, idDatiGenerali, NomiTabelle.Contratti, msgTmp) Then
                                AnnullaTrans()
                                Return False
                            End If
                        Next
                    End If

                    If Not .DatiGenerali.DatiConvenzione Is Nothing Then
                        For conInd As Integer = 0 To .DatiGenerali.DatiConvenzione.Length - 1
                            If Not Insert_DocumentiCollegati(.DatiGenerali.DatiConvenzione(conInd), connMain, idDatiGenerali, NomiTabelle.Convenzioni, msgTmp) Then
                                AnnullaTrans()
                                Return False
                            End If
                        Next
                    End If

                    If Not .DatiGenerali.DatiRicezione Is Nothing Then
                        For rictInd As Integer = 0 To .DatiGenerali.DatiRicezione.Length - 1
                            If Not Insert_DocumentiCollegati(.DatiGenerali.DatiRicezione(rictInd), connMain, idDatiGenerali, NomiTabelle.Ricezione, msgTmp) Then
                                AnnullaTrans()
                                Return False
                            End If
                        Next
                    End If

                    If Not .DatiGenerali.DatiFattureCollegate Is Nothing Then
                        For fattInd As Integer = 0 To .DatiGenerali.DatiFattureCollegate.Length - 1
                            If Not Insert_DocumentiCollegati(.DatiGenerali.DatiFattureCollegate(fattInd), connMain, idDatiGenerali, NomiTabelle.FattureCollegate, msgTmp) Then
                                AnnullaTrans()
                                Return False
                            End If
                        Next
                    End If

                    If Not .DatiGenerali.DatiSAL Is Nothing Then
                        For salInd As Integer = 0 To .DatiGenerali.DatiSAL.Length - 1
                            If Not Insert_DatiSAL(.DatiGenerali.DatiSAL(salInd), connMain, idDatiGenerali, msgTmp) Then
                                AnnullaTrans()
                                Return False
                            End If
                        Next
                    End If

                    If Not .DatiGenerali.DatiDDT Is Nothing Then
                        For ddtInd As Integer = 0 To .DatiGenerali.DatiDDT.Length - 1
                            If Not Insert_DatiDDT(.DatiGenerali.DatiDDT(ddtInd), connMain, idDatiGenerali, msgTmp) Then
                                AnnullaTrans()
                                Return False
                            End If
                        Next
                    End If

                    ' Transport data is a single object rather than an array, so the helper is
                    ' called once. AndAlso makes that call happen only when the object is present.
                    If Not .DatiGenerali.DatiTrasporto Is Nothing AndAlso
                            Not Insert_DatiTrasporto(.DatiGenerali.DatiTrasporto, connMain, idDatiGenerali, msgTmp) Then
                        AnnullaTrans()
                        Return False
                    End If

                    If Not .DatiBeniServizi.DettaglioLinee Is Nothing Then
                        For lineIdx As Integer = 0 To .DatiBeniServizi.DettaglioLinee.Length - 1
                            ' Unlike the simplified version, no line number is passed, so each
                            ' line is stored with the data the helper receives.
                            If Not Insert_Linea(.DatiBeniServizi.DettaglioLinee(lineIdx), connMain, idDatiGenerali, msgTmp) Then
                                AnnullaTrans()
                                Return False
                            End If
                        Next
                    End If

                    ' Each summary entry is written separately here, whereas the simplified
                    ' version writes its summary in one call.
                    If Not .DatiBeniServizi.DatiRiepilogo Is Nothing Then
                        For riepIdx As Integer = 0 To .DatiBeniServizi.DatiRiepilogo.Length - 1
                            If Not Insert_DatiRiepilogo(.DatiBeniServizi.DatiRiepilogo(riepIdx), connMain, idDatiGenerali, msgTmp) Then
                                AnnullaTrans()
                                Return False
                            End If
                        Next
                    End If

                    If Not .DatiPagamento Is Nothing Then
                        For payIdx As Integer = 0 To .DatiPagamento.Length - 1
                            If Not Insert_DatiPagamento(.DatiPagamento(payIdx), connMain, idDatiGenerali, msgTmp) Then
                                AnnullaTrans()
                                Return False
                            End If
                        Next
                    End If

                    If Not .Allegati Is Nothing Then
                        For attIdx As Integer = 0 To .Allegati.Length - 1
                            If Not Insert_Allegati(.Allegati(attIdx), connMain, idDatiGenerali, msgTmp) Then
                                AnnullaTrans()
                                Return False
                            End If
                        Next
                    End If
                End With

                ' The commit happens only after every section above has returned True.
                Call ChiudiTrans()
            Else
                Return False
            End If

            Return True

        Catch ex As Exception
            ' As in the simplified version, any message left in msgTmp by a helper overrides this
            ' exception text in Finally.
            msg = ex.Message

            If IsInTrans Then Call AnnullaTrans()

            Return False

        Finally
            If msgTmp <> "" Then
                msg = msgTmp
            End If
            If Not connMain Is Nothing Then
                If connMain.State <> ConnectionState.Closed Then
                    connMain.Close()
                End If
                connMain.Dispose()
            End If
        End Try

    End Function
#End Region

End Class

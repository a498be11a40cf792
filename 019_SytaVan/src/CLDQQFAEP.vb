#If Not BYPASSTAB Then

Imports SytaVan.CLN__STD
Imports SytaVan.CLN__DB
Imports SytaVan.CLE__APP
Imports System.Data.Common
Imports System.IO


''' <summary>
''' Every member is Overridable, so a derived class can replace a single query or step without
''' copying the rest; the connection, transaction (traDb) and user (MyBase.oApp) come from
''' CLD__BASE.
''' </summary>
Public Class CLDQQFAEP
    Inherits CLD__BASE
    ''' <summary>
    ''' Used as the name of the DataTable that ApriElencoFattElettr puts in its DataSet, so callers
    ''' read the invoice list back as ds.Tables(NOME_TAB).
    ''' </summary>
    Public Const NOME_TAB As String = "LANBERIA_FEPA_Fatture"


#Region "Modifiche da riportare nella versione A4W"

    ''' <summary>
    ''' Oldest overload. It forwards idStatoContabile -1, which skips the accounting-status filter.
    ''' Its date bounds sit on or beyond the DateSerial limits tested in the main overload, so none
    ''' of the four date filters is added.
    ''' </summary>
    <Obsolete>
    Public Overridable Function ApriElencoFattElettr(ByVal codditt As String, ByVal daConto As Integer, ByVal aConto As Integer, ByVal stato As String, ByVal flagRegInPN As String, _
                                          ByVal bEscludiLegateAMano As Boolean, ByVal nomeFattSpecifica As String, ByVal idSdiFattSpecifica As String, _
                                          ByVal bEscludiDocumentiCollegati As Boolean, ByRef ds As DataSet, ByRef strErrore As String) As Boolean

        Return ApriElencoFattElettr(codditt, daConto, aConto, stato, flagRegInPN, bEscludiLegateAMano, nomeFattSpecifica, idSdiFattSpecifica, bEscludiDocumentiCollegati, -1, ds, strErrore, CDate("01-01-1900"), CDate("01-01-2100"), CDate("01-01-1900"), CDate("01-01-2100"))

    End Function

    ''' <summary>
    ''' Forwards iAnno 0, which the main overload treats as "no year filter"; the other arguments
    ''' pass through unchanged.
    ''' </summary>
    <Obsolete>
    Public Overridable Function ApriElencoFattElettr(ByVal codditt As String, ByVal daConto As Integer, ByVal aConto As Integer, ByVal stato As String, ByVal flagRegInPN As String, _
                                          ByVal bEscludiLegateAMano As Boolean, ByVal nomeFattSpecifica As String, ByVal idSdiFattSpecifica As String, _
                                          ByVal bEscludiDocumentiCollegati As Boolean, ByVal idStatoContabile As Integer, ByRef ds As DataSet, ByRef strErrore As String, _
                                          ByVal daDataRicez As DateTime, ByVal aDataRicez As DateTime, ByVal daDataDoc As DateTime, ByVal aDataDoc As DateTime) As Boolean

        Return ApriElencoFattElettr(codditt, daConto, aConto, stato, flagRegInPN, bEscludiLegateAMano, nomeFattSpecifica, idSdiFattSpecifica, bEscludiDocumentiCollegati, idStatoContabile, ds, strErrore, daDataRicez, aDataRicez, daDataDoc, aDataDoc, 0)

    End Function

    ''' <summary>
    ''' Forwards bSingolaFattElettr False, so the main overload applies every list filter, not the
    ''' single-invoice lookup.
    ''' </summary>
    Public Overridable Function ApriElencoFattElettr(ByVal codditt As String, ByVal daConto As Integer, ByVal aConto As Integer, ByVal stato As String, ByVal flagRegInPN As String, _
                                          ByVal bEscludiLegateAMano As Boolean, ByVal nomeFattSpecifica As String, ByVal idSdiFattSpecifica As String, _
                                          ByVal bEscludiDocumentiCollegati As Boolean, ByVal idStatoContabile As Integer, ByRef ds As DataSet, ByRef strErrore As String, _
                                          ByVal daDataRicez As DateTime, ByVal aDataRicez As DateTime, ByVal daDataDoc As DateTime, ByVal aDataDoc As DateTime, ByVal iAnno As Integer) As Boolean

        Return ApriElencoFattElettr(codditt, daConto, aConto, stato, flagRegInPN, bEscludiLegateAMano, nomeFattSpecifica, idSdiFattSpecifica, bEscludiDocumentiCollegati, idStatoContabile, ds, strErrore, daDataRicez, aDataRicez, daDataDoc, aDataDoc, iAnno, False)

    End Function

    ''' <summary>
    ''' Single-invoice lookup. With bSingolaFattElettr True the main overload ignores the account
    ''' range, status, flags and NTSCDate("") dates. It adds only the name/idSdi condition, even
    ''' when either value is blank. The visibility rules in the main query still apply, so a user
    ''' may get an empty table for an invoice hidden by accounting status.
    ''' </summary>
    Public Overridable Function ApriSingolaFattElettr(ByVal codditt As String, ByVal nomeFattSpecifica As String, ByVal idSdiFattSpecifica As String, ByRef ds As DataSet, ByRef strErrore As String) As Boolean
        Return ApriElencoFattElettr(codditt, 0, 0, "", "", False, nomeFattSpecifica, idSdiFattSpecifica, False, 0, ds, strErrore, NTSCDate(""), NTSCDate(""), NTSCDate(""), NTSCDate(""), 0, True)
    End Function

    ''' <summary>
    ''' Main list query. It returns True with ds holding one table named NOME_TAB. On any exception
    ''' the text goes into strErrore and the function returns False, the unassigned Boolean default.
    ''' strErrore is never cleared on success, so callers should test the return value, not the
    ''' string.
    ''' </summary>
    Public Overridable Function ApriElencoFattElettr(ByVal codditt As String, ByVal daConto As Integer, ByVal aConto As Integer, ByVal stato As String, _
                                  ByVal flagRegInPN As String, ByVal bEscludiLegateAMano As Boolean, ByVal nomeFattSpecifica As String, ByVal idSdiFattSpecifica As String, _
                                  ByVal bEscludiDocumentiCollegati As Boolean, ByVal idStatoContabile As Integer, ByRef ds As DataSet, ByRef strErrore As String, _
                                  ByVal daDataRicez As DateTime, ByVal aDataRicez As DateTime, ByVal daDataDoc As DateTime, ByVal aDataDoc As DateTime, ByVal iAnno As Integer, ByVal bSingolaFattElettr As Boolean) As Boolean
        Dim strSQL As String = ""
        Try

            ' Computed columns: xx_sel is always 'N' for a grid check box. xx_registrata is 'S'
            ' when ie_numreg + ie_numDocDocMag > 0; for example, numreg 0 and a warehouse document
            ' number 15 give 'S'. xx_regauto defaults to 'N' and xx_registrabile to 'S' when the
            ' model or status row is missing. A NULL ie_dtcomiva comes back as '01-01-1900', and
            ' any text from ApriElencoFattElettrCampiAggiuntiviSelect is inserted right before
            ' FROM, so a non-blank setting must begin with a comma.
            strSQL = "SELECT 'N' AS xx_sel, I.ie_nome_fattura, I.codditt, I.ie_id_sdi, I.ie_codfisc, I.ie_piva, I.ie_ragSoc, I.ie_nome, I.ie_cognome, I.ie_contoBus, I.ie_tipoDoc, I.ie_tipoDocBus, I.ie_numDoc, " & _
                "       I.ie_numDocBus, I.ie_serieBus, I.ie_dataDoc, I.ie_numPar, I.ie_numParBus, I.ie_serieParBus, I.ie_dataPar, I.ie_totale, I.ie_dataScarico, I.ie_stato, " & _
                "       I.ie_accettatoDaSdi, I.ie_versTracciato, I.ie_file_name, I.ie_motivo_rif, I.ie_note, I.ie_notificaInviata, I.ie_msgIdComm, I.ie_uMsgIdPec, I.ie_legataMano, " & _
                "       I.ie_noteManuali, I.ie_lotto_numFatt, I.ie_lotto_annoFatt, I.ie_lotto_posizFatt, A.an_descr1 + IsNull(A.an_descr2,'') AS xx_contoBus, I.ie_id_provider, I.ie_id_doc_provider, I.ie_anno_protocollo, I.ie_progr_protocollo, " & _
                "       I.ie_nome_lotto_rif, I.ie_numAllegati, I.ie_esenzioneN6, I.ie_numreg, I.ie_datreg, ie_tiporkDocMag, ie_annoDocMag, ie_serieDocMag, ie_numDocDocMag, ie_Id_DatiGenerali, " & _
                "       ISNULL(I.ie_statoContabile,0) ie_statoContabile, I.ie_operatoreAssegnato, I.ie_codModelloContabile, I.ie_modelloAutomatico, I.ie_docStampato, N.xx_natura, CASE WHEN ie_numreg + ie_numDocDocMag>0 THEN 'S' ELSE 'N' END xx_registrata, ISNULL(M.tb_regauto,'N') xx_regauto, ISNULL(SC.tb_FatturaRegistrabile,'S') xx_registrabile, ISNULL(M.tb_descrmodello,'') xx_descmodcont, ISNULL(SC.tb_backcolor,0) xx_backcolor " &
                "   , ISNULL(I.ie_selezionaSftp,0)  ie_selezionasftp  " &
                "  , ISNULL(I.ie_Prog,0) ie_Prog  " &
                " , ISNULL(I.ie_tregiva,'') ie_tregiva, ISNULL(I.ie_nregiva,0) ie_nregiva, ISNULL(I.ie_numpro,0) ie_numpro, ISNULL(I.ie_alfpro,'') ie_alfpro, ISNULL(I.ie_dtcomiva,'01-01-1900') ie_dtcomiva, ISNULL(I.ie_escomp,0) ie_escomp " &
                " , isnull(LANBERIA_FE_Header.SistemaEmittente,'') as xx_sistema_emittente " &
                 "  , I.ie_idproces ,I.ie_pn_descr " & _
                ApriElencoFattElettrCampiAggiuntiviSelect() & _
                " FROM LANBERIA_FEPA_Fatture I LEFT JOIN anagra A ON I.codditt=A.codditt AND I.ie_contoBus=A.an_conto " & _
                "                            LEFT JOIN (SELECT DISTINCT t1.Id_DatiGenerali, " & _
                "                                            SUBSTRING( " & _
                "                                    (" & _
                "                            SELECT ', ' + Natura AS [text()] " & _
                "                          FROM ( " & _
                "                                     SELECT DISTINCT ISNULL(st1.Natura,'') Natura " & _
                "                                     FROM LANBERIA_FE_DatiRiepilogo st1 " & _
                "                                     WHERE ISNULL(st1.Natura,'')<>'' AND st1.Id_DatiGenerali=t1.ID_DatiGenerali " & _
                "                                    ) st1   " & _
                "                         FOR XML PATH ('') " & _
                "                        ) " & _
                "              , 3, 1000) [xx_natura] " & _
                "              FROM LANBERIA_FE_DatiRiepilogo t1) N ON I.ie_Id_DatiGenerali=N.ID_DatiGenerali " & _
                "                            LEFT JOIN LANBERIA_FEPA_ModelliRegistrazione M ON I.codditt=M.codditt AND I.ie_codModelloContabile=M.tb_codModello " & _
                "                            LEFT JOIN LANBERIA_FE_StatoContabile SC    ON (I.ie_statocontabile=SC.tb_idstatocontabile) " & _
                "                            LEFT JOIN (SELECT DISTINCT ditta FROM [LANBERIA_FE_StatiContabili_Visibilita]) vd On I.codditt = vd.ditta " & _
                $"                           LEFT JOIN LANBERIA_FE_StatiContabili_Visibilita vt on I.codditt = vt.ditta And vt.utente = {CStrSQL(MyBase.oApp.User.Nome)} And vt.Id_StatoContabile=-1 " & _
                $"                           LEFT JOIN LANBERIA_FE_StatiContabili_Visibilita vu on I.codditt = vu.ditta And vu.utente = {CStrSQL(MyBase.oApp.User.Nome)} And I.ie_statoContabile=vu.Id_StatoContabile " & _
                " LEFT JOIN LANBERIA_FE_Header On LANBERIA_FE_Header.ID_DatiGenerali=I.ie_Id_DatiGenerali " & _
                $"WHERE I.codditt={CStrSQL(codditt)} AND (ISNULL(vd.ditta,'') ='' OR (ISNULL(vd.ditta,'') ={CStrSQL(codditt)} AND (ISNULL(vt.ditta,ISNULL(vu.ditta,''))={CStrSQL(codditt)} OR ISNULL(I.ie_statocontabile,0)=0))) "

            ' The single-invoice branch skips every other filter below; only the company and
            ' visibility conditions from the base query stay.
            If bSingolaFattElettr Then
                strSQL &= " AND ie_nome_fattura=" & CStrSQL(nomeFattSpecifica) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(idSdiFattSpecifica)
            Else

                ' The name/idSdi pair narrows the list only when both are non-blank; if just one
                ' is given it is ignored rather than applied alone.
                If nomeFattSpecifica.Trim <> "" And idSdiFattSpecifica.Trim <> "" Then
                    strSQL &= " AND ie_nome_fattura=" & CStrSQL(nomeFattSpecifica) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(idSdiFattSpecifica)
                End If

                ' Only the exact pair 0 / 999999999 means "all accounts". Any other pair adds a
                ' BETWEEN, so 0 / 0 keeps only invoices whose ie_contoBus is 0.
                If Not (daConto = 0 And aConto = 999999999) Then
                    strSQL &= " AND I.ie_contoBus BETWEEN " & daConto & " AND " & aConto
                End If
                ' A blank stato adds no filter; any other value must match ie_stato exactly.
                If stato.Trim <> "" Then strSQL &= " AND I.ie_stato=" & CStrSQL(stato)

                ' flagRegInPN is trimmed and upper-cased. "N" keeps invoices neither registered
                ' (ie_numreg 0) nor linked by hand, "S" keeps those registered or linked by hand,
                ' and "L" keeps only hand-linked ones. Any other value, including blank, adds
                ' nothing.
                If flagRegInPN.Trim.ToUpper = "N" Then
                    strSQL = strSQL & " AND (I.ie_numreg = 0 and ie_legataMano = 'N')"
                ElseIf flagRegInPN.Trim.ToUpper = "S" Then
                    strSQL = strSQL & " AND (I.ie_numreg <> 0 or ie_legataMano = 'S')"
                ElseIf flagRegInPN.Trim.ToUpper = "L" Then
                    strSQL = strSQL & " AND (I.ie_legataMano = 'S')"
                End If


                ' Keeps only invoices whose warehouse document type is blank after trimming. A
                ' NULL ie_tiporkDocMag makes the comparison unknown in SQL, so such rows are
                ' dropped as well.
                If bEscludiDocumentiCollegati Then strSQL = strSQL & " And rtrim(ltrim(ie_tiporkDocMag)) = ''"

                ' -1 disables the filter. 0 matches both status 0 and NULL through ISNULL, and a
                ' positive id matches exactly. Any other negative value also adds nothing, because
                ' neither inner branch is taken.
                If idStatoContabile <> -1 Then
                    If idStatoContabile = 0 Then
                        strSQL &= $" And  ISNULL(I.ie_statoContabile,{idStatoContabile.ToString}) = {idStatoContabile.ToString}"
                    ElseIf idStatoContabile > 0 Then
                        strSQL &= $" And  I.ie_statoContabile = {idStatoContabile.ToString}"
                    End If
                End If

                ' Lower bound on download date: DateDiff in days from ie_dataScarico to the bound
                ' is <= 0 when the download day is on or after the bound day, so the time of day
                ' is ignored. A download at 18:00 on the bound day gives 0 and is kept.
                If (daDataRicez > DateSerial(1900, 1, 1)) Then
                    strSQL &= " AND DateDiff(dd, ie_dataScarico, " & CDataSQL(daDataRicez) & ") <= 0 "
                End If

                ' The upper bound is applied only when strictly between the two DateSerial limits,
                ' so the sentinel values sent by the obsolete overload disable it. DateDiff >= 0
                ' keeps downloads up to the end of the bound day.
                If (aDataRicez > DateSerial(1900, 1, 1) AndAlso aDataRicez < DateSerial(2099, 12, 31)) Then
                    strSQL &= " And DateDiff(dd, ie_dataScarico, " & CDataSQL(aDataRicez) & ") >= 0"
                End If

                ' Same day-granular lower bound as above, applied to the document date ie_dataDoc
                ' instead of the download date.
                If (daDataDoc > DateSerial(1900, 1, 1)) Then
                    strSQL &= " AND DateDiff(dd, ie_dataDoc, " & CDataSQL(daDataDoc) & ") <= 0 "
                End If

                ' Day-granular upper bound on ie_dataDoc, ignored for values at or beyond the
                ' DateSerial limits, as with the download date.
                If (aDataDoc > DateSerial(1900, 1, 1) AndAlso aDataDoc < DateSerial(2099, 12, 31)) Then
                    strSQL &= " And DateDiff(dd, ie_dataDoc, " & CDataSQL(aDataDoc) & ") >= 0"
                End If

                ' Year filter on the document date. It is ANDed with any date range, so a year
                ' outside the range yields no rows.
                If iAnno > 0 Then
                    strSQL &= $" And   YEAR(ie_dataDoc) = {iAnno.ToString}"
                End If
            End If

            ' ds is assigned before the query so that, if OpenRecordset throws, the caller gets an
            ' empty DataSet object rather than the one it passed in.
            ds = New DataSet

            ds = OpenRecordset(strSQL, DBTIPO.ADO, NOME_TAB)

            ApriElencoFattElettr = True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Reads the extra SELECT columns from the business setting LANBERIA_ElencoCampiAggiuntivi
    ''' (default " ") and returns the text verbatim. ApriElencoFattElettr splices it into its column
    ''' list, so a derived class can override this to add columns without rewriting the main query.
    ''' </summary>
    Public Overridable Function ApriElencoFattElettrCampiAggiuntiviSelect() As String
        Dim strSelectCampiAdd As String
        strSelectCampiAdd = NTSCStr(Me.GetSettingBus("BNQQFAEP", "OPZIONI", ".", "LANBERIA_ElencoCampiAggiuntivi", " ", " ", " "))


        Return strSelectCampiAdd

    End Function

    ''' <summary>
    ''' Loads the operator combo as table OPERAT: enabled operators (OpAbil 'S'), each with its name
    ''' as both code and label, plus a blank-code '(da assegnare)' row for "not assigned", ordered
    ''' by label.
    ''' </summary>
    Public Overridable Function GetDatiCombo(ByVal codditt As String, ByRef ds As DataSet, ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT OpNome as cod, OpNome as val " & _
                     " FROM operat " & _
                     "WHERE OpAbil='S' " & _
                     "UNION SELECT ' ' cod, '(da assegnare)' val " & _
                     "ORDER BY val"

            ' Removes an earlier OPERAT table from the caller's DataSet before reloading; ds is
            ' then replaced by the DataSet OpenRecordset returns. A Nothing ds throws here and the
            ' function returns False with strErrore set.
            If ds.Tables.Contains("OPERAT") Then
                ds.Tables.Remove("OPERAT")
            End If

            ds = OpenRecordset(strSQL, DBTIPO.ADO, "OPERAT")

            GetDatiCombo = True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Runs the query from GetModelliSQL into a table named MODFORN. codconto is ByRef but is only
    ''' read, and a failure sets strErrore and returns False.
    ''' </summary>
    Public Overridable Function GetModelliDati(ByVal codditt As String, ByRef ds As DataSet, ByRef strErrore As String, ByRef codconto As Integer, ByVal pTipoDocumentoBus As String) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = GetModelliSQL(codditt, codconto, pTipoDocumentoBus)
            ds = OpenRecordset(strSQL, DBTIPO.ADO, "MODFORN")

            GetModelliDati = True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Builds the registration-model query. codconto -2 lists every model of the company valid
    ''' today, with fixed mf_codconto 0 and mf_default 'N'. -1 lists models with all their supplier
    ''' links, and a value &gt;= 0 limits them to generic models and those linked to that account.
    ''' </summary>
    Public Overridable Function GetModelliSQL(ByVal codditt As String, ByVal codconto As Integer, ByVal pTipoDocumentoBus As String) As String

        Dim strSQL As String = ""

        Try
            If codconto = -2 Then
                strSQL = String.Format("SELECT tb_codmodello,	tb_descrmodello, tb_causale, tb_tipodocumento, tb_regauto, 0 mf_codconto, 'N' mf_default " &
                                       " FROM LANBERIA_FEPA_ModelliRegistrazione M " &
                                       " WHERE M.codditt={0}  " &
                                       " AND {1} between M.tb_dtinival AND M.tb_dtfinval ", CStrSQL(codditt), "getdate()")
            Else
                ' Both the model and its supplier link must be valid today. NULL link bounds are
                ' replaced by yesterday and tomorrow, so a missing bound never excludes the row,
                ' and a model with no link at all survives the LEFT JOIN. The last condition keeps
                ' a row when its linked account is not flagged professional, or when no
                ' d7percip/anagen record exists for it.
                strSQL = String.Format("SELECT tb_codmodello,	tb_descrmodello, tb_causale, tb_tipodocumento, tb_regauto, ISNULL(mf_codconto,0) mf_codconto, ISNULL(mf_default,'N') mf_default, M.tb_regauto  " &
                                       " FROM LANBERIA_FEPA_ModelliRegistrazione M" &
                                       " LEFT JOIN LANBERIA_FEPA_ModelliFornitori F ON (M.codditt=F.codditt AND M.tb_codmodello=F.mf_codmodello) " &
                                       " LEFT JOIN anagra A ON (F.codditt=A.codditt AND F.mf_codconto=A.an_conto) " &
                                       " LEFT JOIN d7percip D ON (F.codditt=A.codditt AND F.mf_codconto=D.pe_7conto) " &
                                       " LEFT JOIN anagen G ON (D.pe_7codanag=G.ag_codanag) " &
                                       " WHERE M.codditt={0}   " &
                                       " AND {1} between M.tb_dtinival AND M.tb_dtfinval  " &
                                       " AND {1} between ISNULL(F.mf_dtinival, DATEADD(d,-1,{1})) AND ISNULL(F.mf_dtfinval, DATEADD(d,1,{1}))  " &
                                       " AND (ISNULL(A.an_profes, 'N') = 'N' OR (ISNULL(D.pe_7conto,0)=0 AND ISNULL(G.ag_codanag,0)=0))", CStrSQL(codditt), "getdate()")


                ' Restricts to generic models (no link, or link account 0) or models linked to
                ' this account: codconto 500 gives IN (0,500). A model linked only to account 600
                ' drops out, while one with no link stays because ISNULL turns it into 0.
                If codconto > -1 Then strSQL = strSQL & String.Format(" AND ISNULL(mf_codconto,0) IN (0,{0})", codconto)
            End If

            ' Document-type filter, appended for every codconto value including -2; an empty
            ' pTipoDocumentoBus adds nothing.
            If pTipoDocumentoBus <> "" Then
                strSQL = strSQL & String.Format(" AND M.tb_tipodocumento={0} ", CStrSQL(pTipoDocumentoBus))
            End If

            strSQL = strSQL & " ORDER By tb_codmodello"

            GetModelliSQL = strSQL
        Catch
            ' Any exception while building the text yields an empty string, which GetModelliDati
            ' would pass straight to OpenRecordset.
            GetModelliSQL = ""
        End Try
    End Function

    ''' <summary>
    ''' SELECT part of the model zoom, without a WHERE; it aliases tb_codmodello as codicents and is
    ''' meant to be paired with GetModelliSQLZoom_Where.
    ''' </summary>
    Public Overridable Function GetModelliSQLZoom_select() As String

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT tb_codmodello AS codicents ,	tb_descrmodello, tb_causale, tb_tipodocumento, tb_regauto, 0 mf_codconto, 'N' mf_default " &
                                   " FROM LANBERIA_FEPA_ModelliRegistrazione   "

            GetModelliSQLZoom_select = strSQL
        Catch
            GetModelliSQLZoom_select = ""
        End Try
    End Function

    ''' <summary>
    ''' Returns a clause that already starts with WHERE, keeping models of the company whose
    ''' validity range contains today. No supplier link is checked here.
    ''' </summary>
    Public Overridable Function GetModelliSQLZoom_Where(ByVal codditt As String) As String

        Dim strSQL As String = ""

        Try
            'TOLTO LA LEFT JOIN PER DETERMINARE VALIDITA' DEL MODELLO PER L'ANAGRAFICA SE PROFESSIONISTA
            strSQL = String.Format("WHERE codditt={0}  " &
                                       " AND {1} between tb_dtinival AND tb_dtfinval ", CStrSQL(codditt), "getdate()")

            GetModelliSQLZoom_Where = strSQL
        Catch
            GetModelliSQLZoom_Where = ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the model code flagged as default (mf_default 'S') for the supplier account and
    ''' document type, and its tb_regauto through regauto. Unlike GetModelliSQL, a NULL link bound
    ''' makes the BETWEEN unknown, so such links never qualify. With no match it returns 0 and
    ''' regauto stays 'N'; with several matches the first row wins. On error GestErr runs and the
    ''' Integer default 0 is returned.
    ''' </summary>
    Public Overridable Function GetModelloDefault(ByVal codditt As String, ByVal codconto As Integer, ByVal pTipoDocumentoBus As String, ByRef regauto As String) As Integer

        Dim strsql As String = ""
        Dim ds As DataSet
        Dim codModello As Integer = 0

        regauto = "N"

        Try
            strsql = String.Format("SELECT mf_codmodello, tb_regauto FROM LANBERIA_FEPA_ModelliRegistrazione M INNER JOIN LANBERIA_FEPA_ModelliFornitori F ON" &
                                   " (M.codditt=F.codditt AND M.tb_codmodello=F.mf_codmodello) " &
                                   " WHERE M.codditt={0} AND mf_codconto={1} AND mf_default='S' AND M.tb_tipodocumento={2}  " &
                                   " AND {3} between M.tb_dtinival AND M.tb_dtfinval  " &
                                   " AND {3} between F.mf_dtinival AND F.mf_dtfinval ", CStrSQL(codditt), codconto, CStrSQL(pTipoDocumentoBus), "getdate()")

            ds = OpenRecordset(strsql, DBTIPO.ADO, "MODFORN")
            If Not ds Is Nothing AndAlso ds.Tables("MODFORN").Rows.Count > 0 Then
                codModello = NTSCInt(ds.Tables("MODFORN").Rows(0).Item("mf_codmodello"))
                regauto = NTSCStr(ds.Tables("MODFORN").Rows(0).Item("tb_regauto"))
            End If

            GetModelloDefault = codModello
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Detaches an invoice from its accounting entry. ie_numreg goes to 0, both dates go to
    ''' SqlDateTime.MinValue, the VAT register and protocol fields go to NULL, and ie_escomp goes to
    ''' 0. ie_legataMano is not touched, so the "S" filter of ApriElencoFattElettr still lists a
    ''' hand-linked invoice afterwards. Errors go to GestErr and the function returns False.
    ''' </summary>
    Public Overridable Function SganciaFatturaDaPrimaNota(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "update LANBERIA_FEPA_Fatture" & _
                " set ie_numreg=0 ,ie_datreg= " & CDataSQL(SqlTypes.SqlDateTime.MinValue) & ",ie_tregiva =null, ie_nregiva=null, ie_numpro=null,ie_alfpro=null,ie_escomp = 0,ie_dtcomiva= " & CDataSQL(SqlTypes.SqlDateTime.MinValue) & "WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(idSdi) & "AND codditt=" & CStrSQL(codditt)


            Execute(strSQL)

            SganciaFatturaDaPrimaNota = True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' bLegata is True when the first matching row has ie_numreg &gt; 0. There is no company
    ''' filter, so the same name and idSdi in two companies answers from whichever row comes first.
    ''' The return value only tells whether the query ran.
    ''' </summary>
    Public Overridable Function IsFatturaLegataInBusiness(ByVal nomeFattura As String, ByVal idSdi As String, ByRef bLegata As Boolean) As Boolean

        Dim strSQL As String = ""
        Dim dt As DataTable = Nothing

        Try

            strSQL = "SELECT ie_numreg FROM LANBERIA_FEPA_Fatture" & _
                    " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(idSdi)

            dt = OpenRecordset(strSQL)

            If dt.Rows.Count > 0 Then
                bLegata = NTSCInt(dt.Rows(0).Item(0)) > 0
            Else
                bLegata = False
            End If

            IsFatturaLegataInBusiness = True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Starting from the document with ID_DatiGenerali = idDatiGenerali, which must be a non-sale
    ''' document ('V' excluded) of one of the listed types, it finds documents with the same type,
    ''' date, number, client VAT number and total. It then follows their LANBERIA_FE_TestMag link to
    ''' testmag and reads tm_numregef/tm_datregef from the first row. The self-join does not exclude
    ''' the starting row. The ByRef outputs are left unchanged when nothing matches.
    ''' </summary>
    Public Overridable Function LeggiFeContab(ByVal idDatiGenerali As Integer, ByRef tm_numregef As Integer,
                                              ByRef tm_datregef As DateTime) As Boolean

        Dim strSQL As String = ""
        Dim dt As DataTable = Nothing

        Try

            strSQL = "SELECT tm.tm_numregef, tm_datregef
                        FROM LANBERIA_FE_DatiGenerali d
                        INNER JOIN LANBERIA_FE_DatiGenerali d2 ON d.TipoDocumento = d2.TipoDocumento
	                        AND d.DataDocumento = d2.DataDocumento
	                        AND d.NumeroDocumento = d2.NumeroDocumento
	                        AND d.ClienteNumeroPartitaIva = d2.ClienteNumeroPartitaIva
	                        AND d.ImportoTotaleDocumento = d2.ImportoTotaleDocumento
	                        AND d2.DocAcquistoVendita <> 'V'
	                        AND d2.TipoDocumento IN (
		                        'TD20'
		                        ,'TD21'
		                        ,'TD22'
,'TD23'
		                        )
                        INNER JOIN LANBERIA_FE_TestMag t ON d.ID_DatiGenerali = t.hh_Id_DatiGenerali
                        INNER JOIN testmag tm ON t.codditt = tm.codditt
	                        AND t.hh_tipork = tm_tipork
	                        AND t.hh_anno = tm_anno
	                        AND t.hh_serie = tm_serie
	                        AND t.hh_numdoc = tm_numdoc
                        WHERE d2.ID_DatiGenerali = " & idDatiGenerali


            dt = OpenRecordset(strSQL)

            If dt.Rows.Count > 0 Then
                tm_numregef = NTSCInt(dt.Rows(0).Item("tm_numregef"))
                tm_datregef = NTSCDate(dt.Rows(0).Item("tm_datregef"))
            End If

            LeggiFeContab = True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Copies the values read by LeggiFeContab into ie_numreg/ie_datreg of every invoice row of the
    ''' company that has this ID_DatiGenerali. The ByRef parameters are only read.
    ''' </summary>
    Public Overridable Function AggiornaFaepContab(ByVal codditt As String, ByVal idDatiGenerali As Integer, ByRef tm_numregef As Integer,
                                              ByRef tm_datregef As DateTime) As Boolean

        Dim strSQL As String = ""

        Try


            strSQL = "UPDATE LANBERIA_FEPA_Fatture" &
                " SET ie_numreg = " & NTSCInt(tm_numregef) & " " &
                " ,ie_datreg = " & CDataSQL(NTSCDate(tm_datregef)) &
                " WHERE ie_Id_DatiGenerali = " & NTSCInt(idDatiGenerali) & " AND codditt=" & CStrSQL(codditt)

            Execute(strSQL)

            AggiornaFaepContab = True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Returns mpr_stato of the workflow process whose mpr_idproces equals strCodice, or "" when no
    ''' row exists or the query fails (after GestErr).
    ''' </summary>
    Public Overridable Function GetStatoWorkFlowProcesBF(ByVal strCodice As String) As String

        Dim strSQL As String = ""
        Dim dt As DataTable = Nothing

        Try

            strSQL = "SELECT * FROM wfmproces WHERE mpr_idproces = " & CStrSQL(strCodice)
            dt = OpenRecordset(strSQL)

            If dt.Rows.Count > 0 Then
                GetStatoWorkFlowProcesBF = NTSCStr(dt.Rows(0).Item("mpr_stato"))
            Else
                GetStatoWorkFlowProcesBF = ""
                Exit Function
            End If


        Catch ex As Exception
            GestErr(ex, Me)
            GetStatoWorkFlowProcesBF = ""
        End Try
    End Function

    ''' <summary>
    ''' Two statements outside a transaction. The first stores the process id on the invoice, and
    ''' the second rebuilds ipr_note of that workflow instance from invoice fields found through
    ''' ie_idproces. The order matters: the second UPDATE reaches the invoice only through the id
    ''' just written. If it fails, the first change stays in place.
    ''' </summary>
    Public Overridable Function AggiornaFaepworkFlow(ByVal codditt As String, ByVal nomeFatturaElettr As String, ByVal idSdi As String, ByRef nie_idproces As Integer) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "UPDATE LANBERIA_FEPA_Fatture " &
                     "SET   [ie_idproces] = " & CStrSQL(nie_idproces) &
                    " WHERE ie_nome_fattura = " & CStrSQL(nomeFatturaElettr) & "" &
                    " and ie_id_sdi = " & CStrSQL(idSdi) & " and codditt=" & CStrSQL(codditt)
            Execute(strSQL)


            ' The note takes the form "Doc: … Num: … Data: dd/mm/yyyy Rag Soc: …" (CONVERT style
            ' 103). With SQL Server's default NULL concatenation, any NULL field among them makes
            ' the whole note NULL.
            strSQL = " update wfiproces " &
           " set  ipr_note='Doc: '+ie_tipoDoc+' Num: '+ie_numDoc + ' Data: ' + CONVERT(varchar, ie_dataDoc,103)  + ' Rag Soc: ' + ie_ragSoc " &
           " From LANBERIA_FEPA_Fatture " &
           " inner Join wfiproces On wfiproces.ipr_idproces= LANBERIA_FEPA_Fatture.ie_idproces" &
           " where wfiproces.ipr_idproces = " & CStrSQL(nie_idproces)
            Execute(strSQL)

            AggiornaFaepworkFlow = True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Reads the batch row by idSdi on the caller's connection, so it sees rows written in the
    ''' caller's open transaction. An empty result returns False with a "not found" message, which
    ''' AnnullaEsitoInviato relies on before reading Rows(0).
    ''' </summary>
    Public Overridable Function GetDatiLotto(ByRef dbConn As DbConnection, ByVal idSdi As String, ByRef dtLotto As DataTable, ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""

        Try

            strSQL = "SELECT lo_nome_fattura, lo_idSdi, lo_versTracciato, lo_file_name, lo_accettatoDaSdi FROM LANBERIA_FEPA_Lotti WHERE lo_idSdi=" & CStrSQL(idSdi)
            dtLotto = OpenRecordset(strSQL, , dbConn)

            If dtLotto.Rows.Count = 0 Then
                strErrore = "Lotto con idSdi: " & idSdi & " non trovato"
                Return False
            End If

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Scrive il log per ogni fattura importata con import massivo da cartelle
    ''' </summary>
    Public Overridable Function ScriviLogFEImportMassivo(ByVal lg_tipo As String,
                                                           ByVal lg_descrizione_operazione As String,
                                                           ByVal lg_data As String,
                                                           ByVal lg_utente As String,
                                                           ByVal lg_ditta As String,
                                                           ByVal lg_azienda As String,
                                                           ByVal lg_FileElaborato As String,
                                                           ByVal lg_EsitoElaborato As String,
                                                           ByVal lg_descrizione As String,
                                                           ByRef strErrore As String) As Boolean

        ' Every value, lg_data included, goes through CStrSQL as text, so the stored date format
        ' is whatever the caller passes in. A failure leaves the message in strErrore and returns
        ' False.
        Dim strSQL As String = ""

        Try
            strSQL = " INSERT INTO [LANBERIA_FE_Log]([lg_tipo], [lg_descrizione_operazione], [lg_data], [lg_utente], [lg_ditta], [lg_azienda], [lg_FileElaborato], [lg_EsitoElaborato] ,[lg_descrizione])" &
                    "     VALUES (" & CStrSQL(lg_tipo) & "," & CStrSQL(lg_descrizione_operazione) & "," & CStrSQL(lg_data) & "," & CStrSQL(lg_utente) & "," & CStrSQL(lg_ditta) & "," & CStrSQL(lg_azienda) & "," & CStrSQL(lg_FileElaborato) & "," & CStrSQL(lg_EsitoElaborato) & "," & CStrSQL(lg_descrizione) & ")"

            Execute(strSQL)

            ScriviLogFEImportMassivo = True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function


#Region "Modifiche da non riportare nella versione A4W"
    ''' <summary>
    ''' Stores a received batch in two steps inside one transaction. The INSERT writes the metadata
    ''' as SQL text, then a parameterized SqlCommand writes the signed file bytes into lo_fatt_firm,
    ''' so the byte array never has to be rendered as SQL. The UPDATE finds the row just inserted by
    ''' its case-sensitive name and idSdi. Any failure rolls both steps back.
    ''' </summary>
    Public Overridable Function ScriviLottoImportato(ByVal nomeFattura As String, ByVal idSdi As String, ByVal streamFatturaFirmata As Byte(),
                                          ByVal fileName As String, ByVal idProvider As String, ByVal idDocProvider As String,
                                           ByVal versioneTracciato As String, ByRef msgErrore As String) As Boolean

        Dim strSQL As String = ""
        Dim dbConn As DbConnection = Nothing

        Try


            dbConn = ApriDB()
            ApriTrans(dbConn)

            strSQL = "INSERT INTO LANBERIA_FEPA_Lotti (lo_nome_fattura, lo_idSdi, lo_versTracciato, lo_file_name, " & _
                     "lo_id_provider, lo_id_doc_provider" & _
                     ") VALUES (" & CStrSQL(nomeFattura) & "," & CStrSQL(idSdi) & "," & CStrSQL(versioneTracciato) & "," & CStrSQL(fileName) & "," & _
                     CStrSQL(idProvider) & "," & CStrSQL(idDocProvider) & _
                     ")"

            Execute(strSQL, , dbConn)

            ' The SqlCommand constructor needs a SqlClient connection, so this step works only
            ' when ApriDB returns one. Setting command.Transaction to traDb is required because
            ' SqlClient rejects a command on a connection that has a pending local transaction
            ' unless the command joins it.
            Dim command As New SqlClient.SqlCommand("UPDATE LANBERIA_FEPA_Lotti SET lo_fatt_firm=@lo_fatt_firm WHERE lo_nome_fattura=@lo_nome_fattura COLLATE SQL_Latin1_General_CP1_CS_AS AND lo_idSdi=@lo_idSdi", dbConn)
            command.Transaction = traDb
            command.Parameters.Add("@lo_fatt_firm", SqlDbType.VarBinary).Value = streamFatturaFirmata
            command.Parameters.Add("@lo_nome_fattura", SqlDbType.VarChar).Value = nomeFattura
            command.Parameters.Add("@lo_idSdi", SqlDbType.VarChar).Value = idSdi
            command.ExecuteNonQuery()

            ChiudiTrans()
            ScriviLottoImportato = True
        Catch ex As Exception
            If IsInTrans() Then AnnullaTrans()

            msgErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Removes an imported batch in one transaction. Notifications are deleted first because they
    ''' are found by joining to the invoice rows, which the next statement deletes. The batch row
    ''' itself is removed by idSdi alone, without a company filter.
    ''' </summary>
    Public Overridable Function AnnullaImportLotto(ByVal codditt As String, ByVal idSdi As String, ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""
        Dim dbConn As DbConnection = Nothing

        Try
            dbConn = ApriDB()
            ApriTrans(dbConn)


            ' The notification join matches on the invoice name only, compared case-sensitively;
            ' the idSdi and company conditions apply to the joined invoice rows.
            strSQL = "DELETE N FROM LANBERIA_FEPA_Notifiche N JOIN LANBERIA_FEPA_Fatture I ON N.fnp_nome_fattura = I.ie_nome_fattura COLLATE SQL_Latin1_General_CP1_CS_AS WHERE I.ie_id_sdi=" & CStrSQL(idSdi) & " AND I.codditt=" & CStrSQL(codditt)
            Execute(strSQL, , dbConn)

            strSQL = "DELETE LANBERIA_FEPA_Fatture WHERE ie_id_sdi=" & CStrSQL(idSdi) & " AND codditt=" & CStrSQL(codditt)
            Execute(strSQL, , dbConn)

            strSQL = "DELETE LANBERIA_FEPA_Lotti WHERE lo_idSdi=" & CStrSQL(idSdi)
            Execute(strSQL, , dbConn)

            ChiudiTrans()

            AnnullaImportLotto = True
        Catch ex As Exception
            If IsInTrans() Then AnnullaTrans()

            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Obsolete overload; forwards intCodModello 0, so the new row gets no registration model and
    ''' ie_modelloautomatico 'N'.
    ''' </summary>
    <Obsolete>
    Public Overridable Function ScriviFatturaElettrImportata(ByVal codditt As String, ByVal nomeFattura As String, ByVal nomeLottoRif As String, ByVal idSdi As String, ByVal numFatt_perLotto As String, ByVal annoFatt_perLotto As Integer, ByVal posizFatt_perLotto As Integer, ByVal codFisc As String, ByVal partIva As String, ByVal ragSoc As String, ByVal nome As String, ByVal cognome As String, ByVal contoBus As Integer, ByVal tipoDoc As String, ByVal tipoDocBus As String,
                                          ByVal numDoc As String, ByVal numDocBus As Integer, ByVal serieBus As String, ByVal dataDoc As Date, ByVal numPar As String, ByVal numParBus As Integer, ByVal serieParBus As String, ByVal dataPar As Date, ByVal totale As Decimal, ByVal dataScarico As DateTime, ByVal stato As String, ByVal flagAccettatoDaSdi As String,
                                          ByVal fileName As String, ByVal versioneTracciato As String, ByVal note As String, ByVal idProvider As String, ByVal idDocProvider As String, ByVal annoProtocollo As Integer, ByVal progrProtocollo As Integer, ByVal notifica As ZalvoLia.DatiNotificheSdi, ByVal numAllegati As Integer, ByVal idDatiGenerali As Integer, ByVal esenzioneN6 As Boolean,
                                          ByRef msgErrore As String) As Boolean
        Return ScriviFatturaElettrImportata(codditt, nomeFattura, nomeLottoRif, idSdi, numFatt_perLotto, annoFatt_perLotto, posizFatt_perLotto, codFisc, partIva, ragSoc, nome, cognome, contoBus, tipoDoc, tipoDocBus, numDoc, numDocBus, serieBus, dataDoc, numPar, numParBus, serieParBus, dataPar, totale, dataScarico, stato, flagAccettatoDaSdi,
                                           fileName, versioneTracciato, note, idProvider, idDocProvider, annoProtocollo, progrProtocollo, notifica, numAllegati, idDatiGenerali, esenzioneN6, 0, msgErrore)
    End Function

    ''' <summary>
    ''' Inserts one received invoice and, for non-manual imports, its first notification, in a
    ''' single transaction. It returns True only after the commit. Otherwise msgErrore holds the
    ''' reason and everything is rolled back, including the case where the notification was already
    ''' imported.
    ''' </summary>
    Public Overridable Function ScriviFatturaElettrImportata(ByVal codditt As String, ByVal nomeFattura As String, ByVal nomeLottoRif As String, ByVal idSdi As String, ByVal numFatt_perLotto As String, ByVal annoFatt_perLotto As Integer, ByVal posizFatt_perLotto As Integer, ByVal codFisc As String, ByVal partIva As String, ByVal ragSoc As String, ByVal nome As String, ByVal cognome As String, ByVal contoBus As Integer, ByVal tipoDoc As String, ByVal tipoDocBus As String,
                                          ByVal numDoc As String, ByVal numDocBus As Integer, ByVal serieBus As String, ByVal dataDoc As Date, ByVal numPar As String, ByVal numParBus As Integer, ByVal serieParBus As String, ByVal dataPar As Date, ByVal totale As Decimal, ByVal dataScarico As DateTime, ByVal stato As String, ByVal flagAccettatoDaSdi As String,
                                          ByVal fileName As String, ByVal versioneTracciato As String, ByVal note As String, ByVal idProvider As String, ByVal idDocProvider As String, ByVal annoProtocollo As Integer, ByVal progrProtocollo As Integer, ByVal notifica As ZalvoLia.DatiNotificheSdi, ByVal numAllegati As Integer, ByVal idDatiGenerali As Integer, ByVal esenzioneN6 As Boolean,
                                          ByVal intCodModello As Integer,
                                          ByRef msgErrore As String) As Boolean

        Dim strSQL As String = ""
        Dim dbConn As DbConnection = Nothing

        Dim strXml As String = ""

        Try

            ' A blank series is stored as a single space; serieBus goes through plain CStrSQL, so
            ' the space reaches the column instead of NULL.
            If serieBus.Trim = "" Then serieBus = " "
            If serieParBus.Trim = "" Then serieParBus = " "

            dbConn = ApriDB()
            ApriTrans(dbConn)

            ' Optional text fields go through CStrSQL_Pers, so blanks become NULL, and dates
            ' through CDataSQL_Pers, so #1/1/1900# becomes NULL. Numbers are concatenated as they
            ' are, esenzioneN6 becomes 1 or 0, and ie_modelloautomatico is 'S' exactly when a
            ' model code is given: intCodModello 7 stores 7 and 'S', 0 stores 0 and 'N'.
            strSQL = "INSERT INTO LANBERIA_FEPA_Fatture (ie_nome_fattura, ie_lotto_numFatt, ie_lotto_annoFatt, ie_lotto_posizFatt, codditt, ie_id_sdi, ie_codfisc, ie_piva, ie_ragSoc, ie_nome, ie_cognome, ie_contoBus, ie_tipoDoc, ie_tipoDocBus, ie_numDoc, ie_numDocBus, ie_serieBus, ie_dataDoc, ie_numPar, ie_numParBus, ie_serieParBus, ie_dataPar, ie_totale, ie_dataScarico, ie_stato, ie_accettatoDaSdi, ie_file_name, ie_versTracciato, ie_note, ie_id_provider, ie_id_doc_provider, ie_anno_protocollo, ie_progr_protocollo, ie_nome_lotto_rif, ie_numAllegati, ie_Id_DatiGenerali, ie_esenzioneN6, ie_codmodellocontabile, ie_modelloautomatico" & _
                  ") VALUES (" & CStrSQL(nomeFattura) & "," & CStrSQL(numFatt_perLotto) & "," & annoFatt_perLotto & "," & posizFatt_perLotto & "," & CStrSQL(codditt) & "," & CStrSQL(idSdi) & "," & CStrSQL_Pers(codFisc) & "," & CStrSQL_Pers(partIva) & "," &
                  CStrSQL_Pers(ragSoc) & "," & CStrSQL_Pers(nome) & "," & CStrSQL_Pers(cognome) & "," & contoBus & "," & CStrSQL_Pers(tipoDoc) & "," & CStrSQL_Pers(tipoDocBus) & "," & CStrSQL_Pers(numDoc) & "," & numDocBus & "," & CStrSQL(serieBus) & "," & CDataSQL_Pers(dataDoc) & "," &
                  CStrSQL_Pers(numPar) & "," & numParBus & "," & CStrSQL_Pers(serieParBus) & "," & CDataSQL_Pers(dataPar) & "," & CDblSQL(totale) & "," & CDataOraSQL(dataScarico) & "," & CStrSQL(stato) & "," & CStrSQL(flagAccettatoDaSdi) & "," & CStrSQL(fileName) & "," & CStrSQL(versioneTracciato) & "," & CStrSQL_Pers(note) & "," & CStrSQL(idProvider) & "," & CStrSQL(idDocProvider) & "," &
                  annoProtocollo & "," &
                  progrProtocollo & "," &
                  CStrSQL_Pers(nomeLottoRif) & "," & numAllegati & "," & idDatiGenerali & "," & IIf(esenzioneN6, "1", "0").ToString & ", " & intCodModello & ", " & CStrSQL(IIf(intCodModello = 0, "N", "S")) &
                  ")"

            Execute(strSQL, , dbConn)

            ' No notification is written for manual imports (idProvider "MAN") or when none is
            ' supplied. Otherwise the XML text is read from the file and saved as an SDI-type
            ' notification on the same connection, and any refusal, a duplicate included, rolls
            ' back the invoice insert too.
            If idProvider <> "MAN" AndAlso Not notifica Is Nothing Then
                strXml = GetContentFromFile(notifica.pathFileXml)

                If Not SalvaNotificaPassiva(dbConn, True, nomeFattura, idSdi, NTSCDate(notifica.dataArrivoMail), strXml, 0, "", NTSCInt(notifica.tipo), "", NTSCStr(notifica.descrizione), NTSCStr(notifica.uniqueMessageId_EmailNotifica), msgErrore) Then
                    AnnullaTrans()
                    Return False
                End If
            End If

            ChiudiTrans()

            ScriviFatturaElettrImportata = True
        Catch ex As Exception
            If IsInTrans() Then AnnullaTrans()

            msgErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Returns the whole file as text, or "" when the file is missing or empty. StreamReader
    ''' defaults to UTF-8 and follows a byte order mark if the file has one.
    ''' </summary>
    Public Overridable Function GetContentFromFile(ByVal pathFile As String) As String
        Dim xmlText As String = ""
        If System.IO.File.Exists(pathFile) Then
            Dim byteArr = System.IO.File.ReadAllBytes(pathFile)
            If Not byteArr Is Nothing AndAlso byteArr.Length > 0 Then
                Dim stream = New System.IO.MemoryStream(byteArr)
                xmlText = New System.IO.StreamReader(stream).ReadToEnd()
            End If
        End If

        Return xmlText
    End Function

    ''' <summary>
    ''' Writes one notification row on the caller's connection and transaction; it never commits or
    ''' rolls back itself. The duplicate check runs first, keyed on fnp_tipo ('S' or 'P'), invoice
    ''' name, idSdi, type and unique mail message id. A duplicate returns False with "Notifica già
    ''' importata", and the caller must roll back.
    ''' </summary>
    Public Overridable Function SalvaNotificaPassiva(ByRef dbConn As DbConnection, ByVal bNotificaSdi As Boolean,
                                          ByVal nomeFattura As String, ByVal idSdi As String, ByVal dataArrivo As DateTime, ByVal strXml As String, ByVal tipoNotificaPec As Integer,
                                          ByVal oggettoNotificaPec As String, ByVal tipoNotificaSdi As Integer, ByVal strErroriNotifica As String, ByVal descrizione As String,
                                          ByVal uniqueMessageId_EmailNotifica As String,
                                          ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""
        Dim bGiaImportata As Boolean = False

        Try

            If Not VerificaNotificaPassivaGiaImportata(dbConn, bNotificaSdi, nomeFattura, idSdi, NTSCInt(IIf(bNotificaSdi, tipoNotificaSdi, tipoNotificaPec)), uniqueMessageId_EmailNotifica, bGiaImportata, strErrore) Then
                Return False
            End If

            If bGiaImportata Then
                strErrore = "Notifica già importata"
                Return False
            End If

            strSQL = "INSERT INTO LANBERIA_FEPA_Notifiche (fnp_nome_fattura, fnp_idSdi, fnp_tipo, " &
                "fnp_dataArrivoMail, fnp_xml, fnp_tipoPec, fnp_oggetto, fnp_tipoSDI, fnp_errori, fnp_descrizione, fnp_uIdNotifica" &
                ") VALUES (" & CStrSQL(nomeFattura) & "," & CStrSQL(idSdi) & "," & CStrSQL(IIf(bNotificaSdi, "S", "P").ToString) & "," & CDataOraSQL(dataArrivo) & "," & CStrSQL_Pers(strXml) & "," &
                tipoNotificaPec & "," & CStrSQL_Pers(oggettoNotificaPec) & "," & tipoNotificaSdi & "," & CStrSQL_Pers(NTSCStr(strErroriNotifica)) & "," & CStrSQL_Pers(NTSCStr(descrizione)) & "," & CStrSQL(uniqueMessageId_EmailNotifica) &
                ")"

            ' Execute returning -1 is treated as a failed insert; the message names the mail
            ' message id so the notification can be traced.
            If Execute(strSQL, , dbConn) = -1 Then
                strErrore = "Errore in scrittura nel db della notifica passiva con id messaggio = " & uniqueMessageId_EmailNotifica
                Return False
            End If

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Counts existing notifications with the same fnp_tipo, invoice name, idSdi, fnp_tipoSDI and
    ''' unique message id, on the caller's connection so rows from the open transaction are counted.
    ''' COUNT(*) always returns one row, so Rows(0) is safe. The return value reports whether the
    ''' query ran; bGiaImportata carries the answer.
    ''' </summary>
    Public Overridable Function VerificaNotificaPassivaGiaImportata(ByRef dbConn As DbConnection, ByVal bNotificaSdi As Boolean,
                                                        ByVal nomeFattura As String, ByVal idSdi As String,
                                                        ByVal tipo As Integer, ByVal uniqueMessageId_EmailNotifica As String,
                                                        ByRef bGiaImportata As Boolean, ByRef strMsg As String) As Boolean

        Dim strSQL As String = ""
        Dim dt As DataTable = Nothing

        Try
            bGiaImportata = False

            strSQL = "SELECT COUNT(*) FROM LANBERIA_FEPA_Notifiche" &
                    " WHERE fnp_tipo=" & CStrSQL(IIf(bNotificaSdi, "S", "P").ToString) &
                    " AND fnp_nome_fattura=" & CStrSQL(nomeFattura) & " AND fnp_idSdi=" & CStrSQL(idSdi) & " AND fnp_tipoSDI=" & tipo &
                    " AND fnp_uIdNotifica=" & CStrSQL(uniqueMessageId_EmailNotifica)

            dt = OpenRecordset(strSQL, , dbConn)

            bGiaImportata = NTSCInt(dt.Rows(0).Item(0)) > 0

            Return True
        Catch ex As Exception
            strMsg = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' A Nothing or empty dataScarico returns True without touching the row. Otherwise the text
    ''' goes through CDataOraSQL, and errors are logged by GestErr with a False return.
    ''' </summary>
    Public Overridable Function SetIe_dataScarico(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByVal dataScarico As String, ByRef strError As String) As Boolean

        Dim strsql As String = ""

        Try

            If String.IsNullOrEmpty(dataScarico) Then Return True

            strsql = "UPDATE LANBERIA_FEPA_Fatture" & _
                     " SET ie_dataScarico=" & CDataOraSQL(dataScarico) & _
                     " WHERE  ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(idSdi) & _
                     " AND codditt=" & CStrSQL(codditt)

            Execute(strsql)

            Return True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' Runs stored procedure SP_LANBERIA_FE_PASSIVE_REG_PN for one invoice, with the name as a
    ''' 100-character parameter and idSdi as a 12-character one. On failure the connection is closed
    ''' if still open, the text goes to strError and False is returned.
    ''' </summary>
    Public Overridable Function CallSpRegistrazionePrimaNota(ByVal nomeFattura As String, ByVal idSdi As String, ByRef strError As String) As Boolean

        Dim dbProvFac As DbProviderFactory = Nothing
        Dim cmProv As DbCommand
        Dim cnProv As DbConnection = Nothing

        Try

            dbProvFac = GetFactory()
            cnProv = ApriDB()

            cmProv = dbProvFac.CreateCommand
            cmProv.CommandType = CommandType.StoredProcedure
            cmProv.CommandText = "SP_LANBERIA_FE_PASSIVE_REG_PN"

            cmProv.Parameters.Add(CreateParam(dbProvFac, "@ie_nome_fattura", DbType.String, 100, NTSCStr(nomeFattura)))
            cmProv.Parameters.Add(CreateParam(dbProvFac, "@ie_id_sdi", DbType.String, 12, NTSCStr(idSdi)))

            ExecuteSP(cmProv, , cnProv)

            Return True

        Catch ex As Exception
            If cnProv IsNot Nothing AndAlso cnProv.State = ConnectionState.Open Then cnProv.Close()
            strError = ex.ToString
            Return False
        End Try

    End Function


    ''' <summary>
    ''' Same shape as CallSpRegistrazionePrimaNota, running SP_LANBERIA_FE_PASSIVE_aggiorna_Pers
    ''' with the same two parameters.
    ''' </summary>
    Public Overridable Function CallSpPer(ByVal nomeFattura As String, ByVal idSdi As String, ByRef strError As String) As Boolean

        Dim dbProvFac As DbProviderFactory = Nothing
        Dim cmProv As DbCommand
        Dim cnProv As DbConnection = Nothing

        Try

            dbProvFac = GetFactory()
            cnProv = ApriDB()

            cmProv = dbProvFac.CreateCommand
            cmProv.CommandType = CommandType.StoredProcedure
            cmProv.CommandText = "SP_LANBERIA_FE_PASSIVE_aggiorna_Pers"

            cmProv.Parameters.Add(CreateParam(dbProvFac, "@ie_nome_fattura", DbType.String, 100, NTSCStr(nomeFattura)))
            cmProv.Parameters.Add(CreateParam(dbProvFac, "@ie_id_sdi", DbType.String, 12, NTSCStr(idSdi)))

            ExecuteSP(cmProv, , cnProv)

            Return True

        Catch ex As Exception
            If cnProv IsNot Nothing AndAlso cnProv.State = ConnectionState.Open Then cnProv.Close()
            strError = ex.ToString
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Builds the accounting-status list for a user. It first loads every status plus a synthetic 0
    ''' '(da assegnare)' row, ordered first through its -10000 display order. It then decides
    ''' whether to replace that list with the statuses granted to the user, following the same
    ''' visibility rules ApriElencoFattElettr applies to invoice rows.
    ''' </summary>
    Public Overridable Function GetStatiContabiliDisponibili(ByVal codditt As String, ByVal utente As String, ByRef bElementiPresenti As Boolean, ByRef dtStatiContabili As DataTable, ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""
        Dim dbConn As DbConnection = Nothing

        Dim bFatturaRegistrabile As Boolean


        Try

            dbConn = ApriDB()

            strSQL = "SELECT tb_IdStatoContabile as cod, tb_Descrizione as val, tb_FatturaRegistrabile, tb_OrdineVisualizzazione, ISNULL(tb_backcolor,0) tb_backcolor" &
                    " FROM LANBERIA_FE_StatoContabile" &
                     " UNION SELECT 0 cod, '(da assegnare)' val, 'S' tb_FatturaRegistrabile, -10000 tb_OrdineVisualizzazione, 0 tb_backcolor" &
                      " ORDER BY tb_OrdineVisualizzazione, cod "

            dtStatiContabili = OpenRecordset(strSQL, , dbConn)
            If dtStatiContabili.Rows.Count = 0 Then
                bElementiPresenti = False
                Return True
            End If
            bElementiPresenti = True

            'verifico se devo avere alroc nuove funzionalità che sono ausufruibili senza elenco visibilità

            bFatturaRegistrabile = True
            ' A company with no visibility rows keeps the full list. A user holding an
            ' Id_StatoContabile -1 row also keeps it, matching the vt join in
            ' ApriElencoFattElettr.
            strSQL = "Select * From [LANBERIA_FE_StatiContabili_Visibilita] Where ditta =" & CStrSQL(codditt)

            If OpenRecordset(strSQL).Rows.Count = 0 Then
                bFatturaRegistrabile = False
            Else

                strSQL = "Select * From [LANBERIA_FE_StatiContabili_Visibilita] Where ditta =" & CStrSQL(codditt) & "  and utente=" & CStrSQL(utente) & " and Id_StatoContabile=-1"
                'caso particolare :vuol dire che è stato specificato in qualche modo un nuovo stato contabile ma che non cìè il per l'utente

                If OpenRecordset(strSQL).Rows.Count > 0 Then
                    bFatturaRegistrabile = False
                End If
            End If

            ' Only companies with visibility rows, for users without a -1 row, reach this branch.
            ' It reloads the list with just the statuses granted to the user plus the 0 row; a
            ' user granted statuses 3 and 5 gets 0, 3, 5 in display order.
            If bFatturaRegistrabile Then

                strSQL = "SELECT distinct " &
                         " tb_IdStatoContabile AS cod, tb_Descrizione as val, tb_FatturaRegistrabile, tb_OrdineVisualizzazione, ISNULL(tb_backcolor,0) tb_backcolor " &
                         " FROM  LANBERIA_FE_StatiContabili_Visibilita INNER Join " &
                         "             LANBERIA_FE_StatoContabile   On LANBERIA_FE_StatiContabili_Visibilita.Id_StatoContabile = LANBERIA_FE_StatoContabile.tb_IdStatoContabile " &
                                 " Where (LANBERIA_FE_StatiContabili_Visibilita.ditta = " & CStrSQL(codditt) & ") AND (LANBERIA_FE_StatiContabili_Visibilita.utente = " & CStrSQL(utente) & ")" &
                                 " UNION SELECT 0 cod, '(da assegnare)' val, 'S' tb_FatturaRegistrabile, -10000 tb_OrdineVisualizzazione, 0 tb_backcolor" &
                                  " ORDER BY tb_OrdineVisualizzazione, cod "

                dtStatiContabili = OpenRecordset(strSQL, , dbConn)
            End If

            GetStatiContabiliDisponibili = True

        Catch ex As Exception
            strErrore = ex.ToString
            GetStatiContabiliDisponibili = False
        End Try
    End Function
#Region "Aggiornamento righe importate"
    Public Overridable Function UpdateRigaImport(ByRef drRow As DataRow) As Boolean
        ' Full update of an imported row; forwards isLegata False.
        Return UpdateRigaImport(drRow, False)
    End Function

    ''' <summary>
    ''' Writes the edited grid row back, matching by the row's own name, idSdi and codditt values,
    ''' so those three must still hold the stored key. Errors go to GestErr and the function returns
    ''' False.
    ''' </summary>
    Public Overridable Function UpdateRigaImport(ByRef drRow As DataRow, ByVal isLegata As Boolean) As Boolean
        Dim strSQL As String = ""
        Dim strdata As String = ""
        Try
            ' A download date in year 1900 is the placeholder for "none" and is written as NULL.
            If NTSCDate(drRow("ie_dataScarico")).Year = 1900 Then
                strdata = "NULL"
            Else
                strdata = CDataSQL(NTSCDate(drRow("ie_dataScarico")))

            End If
            ' For an invoice already linked, only notes, the SFTP selection flag, download date,
            ' printed flag and ie_pn_descr are written; account, document numbers and registration
            ' stay as stored.
            If isLegata Then
                'tolte le cose che non si vogliono modificare.

                strSQL = "UPDATE LANBERIA_FEPA_Fatture" &
                        " SET ie_noteManuali=" & CStrSQL_Pers(NTSCStr(drRow("ie_noteManuali"))) &
                        ", ie_selezionaSftp=" & NTSCInt(drRow("ie_selezionaSftp")) & " " &
                        " , ie_dataScarico=" & strdata &
                        " , ie_docStampato=" & CStrSQL(drRow("ie_docStampato")) &
                        ",  ie_pn_descr =" & CStrSQL(drRow("ie_pn_descr")) & "  " &
                        " WHERE ie_nome_fattura=" & CStrSQL(drRow("ie_nome_fattura")) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(drRow("ie_id_sdi")) & _
                        " AND codditt=" & CStrSQL(drRow("codditt"))
            Else
                ' Full update. A status or model of 0 or less and a blank operator are written as
                ' NULL, so status 0 round-trips as NULL, which ApriElencoFattElettr reads back as
                ' 0 through ISNULL. The protocol year and number are sent as quoted strings.
                strSQL = "UPDATE LANBERIA_FEPA_Fatture" &
                        " SET ie_contoBus=" & NTSCInt(drRow("ie_contoBus")) &
                        ", ie_tipoDocBus=" & CStrSQL_Pers(NTSCStr(drRow("ie_tipoDocBus"))) &
                        ", ie_numDocBus=" & NTSCInt(drRow("ie_numDocBus")) &
                        ", ie_serieBus=" & CStrSQL_Pers(NTSCStr(drRow("ie_serieBus"))) &
                        ", ie_numParBus=" & NTSCInt(drRow("ie_numParBus")) &
                        ", ie_serieParBus=" & CStrSQL_Pers(NTSCStr(drRow("ie_serieParBus"))) &
                        ", ie_dataPar=" & CDataSQL_Pers(NTSCDate(drRow("ie_dataPar"))) &
                        ", ie_motivo_rif=" & CStrSQL_Pers(NTSCStr(drRow("ie_motivo_rif"))) &
                        ", ie_legataMano=" & CStrSQL_Pers(NTSCStr(drRow("ie_legataMano"))) &
                        ", ie_noteManuali=" & CStrSQL_Pers(NTSCStr(drRow("ie_noteManuali"))) &
                        ", ie_stato=" & CStrSQL(NTSCStr(drRow("ie_stato"))) &
                        ", ie_anno_protocollo=" & CStrSQL(NTSCStr(drRow("ie_anno_protocollo"))) &
                        ", ie_progr_protocollo=" & CStrSQL(NTSCStr(drRow("ie_progr_protocollo"))) &
                        ",  ie_datreg=" & CDataSQL(NTSCDate(drRow("ie_datreg"))) &
                        ", ie_numreg=" & NTSCInt(drRow("ie_numreg")) &
                        ",  ie_statoContabile=" & IIf(NTSCInt(drRow("ie_statocontabile")) > 0, NTSCInt(drRow("ie_statocontabile")).ToString, "Null").ToString &
                        ",  ie_operatoreAssegnato=" & IIf(NTSCStr(drRow("ie_operatoreAssegnato")) <> "", CStrSQL(NTSCStr(drRow("ie_operatoreAssegnato"))), "Null").ToString &
                        ",  ie_codModelloContabile=" & IIf(NTSCInt(drRow("ie_codModelloContabile")) > 0, NTSCInt(drRow("ie_codModelloContabile")).ToString, "Null").ToString &
                        ",  ie_modelloAutomatico=" & CStrSQL((drRow("ie_modelloAutomatico"))) &
                        ",  ie_selezionaSftp=" & NTSCInt(drRow("ie_selezionaSftp")) &
                        ",  ie_docStampato=" & CStrSQL((drRow("ie_docStampato"))) &
                         ",  ie_dataScarico=" & strdata &
                        ",  ie_escomp=" & NTSCInt(drRow("ie_escomp")) &
                        ",  ie_dtcomiva=" & CDataSQL(NTSCDate(drRow("ie_dtcomiva"))) &
                        ",  ie_pn_descr =" & CStrSQL(drRow("ie_pn_descr")) & "  " &
                        " WHERE ie_nome_fattura=" & CStrSQL(drRow("ie_nome_fattura")) &
                        " COLLATE SQL_Latin1_General_CP1_CS_AS  " &
                        " AND ie_id_sdi=" & CStrSQL(drRow("ie_id_sdi")) & _
                        " AND codditt=" & CStrSQL(drRow("codditt"))
            End If

            Execute(strSQL)

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Update for an invoice already registered: it changes the rejection reason, manual notes,
    ''' accounting status, operator, download date, printed flag and ie_pn_descr, and leaves
    ''' account, document and registration fields alone. It applies the same NULL rules as
    ''' UpdateRigaImport.
    ''' </summary>
    Public Overridable Function UpdateRigaRegistrata(ByRef drRow As DataRow) As Boolean

        Dim strSQL As String = ""
        Dim strdata As String = ""

        Try
            If NTSCDate(drRow("ie_dataScarico")).Year = 1900 Then
                strdata = "NULL"
            Else
                strdata = CDataSQL(NTSCDate(drRow("ie_dataScarico")))

            End If

            strSQL = "UPDATE LANBERIA_FEPA_Fatture" & _
                    " SET ie_motivo_rif=" & CStrSQL_Pers(NTSCStr(drRow("ie_motivo_rif"))) & _
                    ", ie_noteManuali=" & CStrSQL_Pers(NTSCStr(drRow("ie_noteManuali"))) & _
                    ", ie_statoContabile=" & IIf(NTSCInt(drRow("ie_statocontabile")) > 0, NTSCInt(drRow("ie_statocontabile")).ToString, "Null").ToString & _
                    ", ie_operatoreAssegnato=" & IIf(NTSCStr(drRow("ie_operatoreAssegnato")) <> "", CStrSQL(NTSCStr(drRow("ie_operatoreAssegnato"))), "Null").ToString & _
                    ", ie_dataScarico=" & strdata & _
                    ", ie_docStampato=" & CStrSQL((drRow("ie_docStampato"))) & _
                     " , ie_pn_descr =" & CStrSQL(drRow("ie_pn_descr")) & "  " & _
                    " WHERE ie_nome_fattura=" & CStrSQL(drRow("ie_nome_fattura")) & _
                    " COLLATE SQL_Latin1_General_CP1_CS_AS  " & _
                    " AND ie_id_sdi=" & CStrSQL(drRow("ie_id_sdi")) & _
                    " AND codditt=" & CStrSQL(drRow("codditt"))

            Execute(strSQL)

            UpdateRigaRegistrata = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Sets the supplier account and, when bAccettata is True, also sets ie_stato to 'A' in the
    ''' same statement.
    ''' </summary>
    Public Overridable Function UpdateContobus(ByVal contoBus As Integer, ByVal bAccettata As Boolean, ByVal nome_fattura As String, ByVal id_sdi As String, ByVal codditt As String, ByRef Errore As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "UPDATE LANBERIA_FEPA_Fatture" & _
                " SET ie_contoBus=" & NTSCInt(contoBus)

            If bAccettata Then
                strSQL &=
                   " , ie_stato='A'"
            End If

            strSQL &=
                " WHERE ie_nome_fattura=" & CStrSQL(nome_fattura) & _
                " COLLATE SQL_Latin1_General_CP1_CS_AS  " & _
                " AND ie_id_sdi=" & CStrSQL(id_sdi) & _
                " AND codditt=" & CStrSQL(codditt)

            Execute(strSQL)

            UpdateContobus = True

        Catch ex As Exception
            Errore = ex.ToString
            UpdateContobus = False
        End Try
    End Function

    ''' <summary>
    ''' Stores the registration model code and its automatic flag for one invoice; errors return
    ''' False with Errore set.
    ''' </summary>
    Public Overridable Function UpdateModello(ByVal codmodellocontabile As Integer, ByVal modelloAutomatico As String, ByVal nome_fattura As String, ByVal id_sdi As String, ByVal codditt As String, ByRef Errore As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "UPDATE LANBERIA_FEPA_Fatture" &
                " SET ie_codmodellocontabile=" & NTSCInt(codmodellocontabile) & " , ie_modelloAutomatico =" & CStrSQL(NTSCStr(modelloAutomatico)) &
                " WHERE ie_nome_fattura=" & CStrSQL(nome_fattura) & _
                " COLLATE SQL_Latin1_General_CP1_CS_AS  " & _
                " AND ie_id_sdi=" & CStrSQL(id_sdi) & _
                " AND codditt=" & CStrSQL(codditt)

            Execute(strSQL)

            UpdateModello = True
        Catch ex As Exception
            Errore = ex.ToString
            UpdateModello = False
        End Try
    End Function

    ''' <summary>
    ''' An invoice counts as definitive when ie_accettatoDaSdi or ie_notificaInviata is 'S', in any
    ''' case. With no matching row both outputs keep their reset values, False and "", and the
    ''' function still returns True.
    ''' </summary>
    Public Overridable Function IsStatoFatturaDefinitivo(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByRef bStatoFatturaDefinitivo As Boolean, ByRef stato As String, ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""
        Dim dt As DataTable = Nothing

        Try

            bStatoFatturaDefinitivo = False

            stato = ""

            strSQL = "SELECT ie_accettatoDaSdi, ie_notificaInviata, ie_stato FROM LANBERIA_FEPA_Fatture" & _
                    " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(idSdi) & _
                     " AND codditt=" & CStrSQL(codditt)

            dt = OpenRecordset(strSQL)

            If dt.Rows.Count > 0 Then
                bStatoFatturaDefinitivo = NTSCStr(dt.Rows(0).Item("ie_accettatoDaSdi")).ToUpper = "S" Or NTSCStr(dt.Rows(0).Item("ie_notificaInviata")).ToUpper = "S"
                stato = NTSCStr(dt.Rows(0).Item("ie_stato"))
            End If

            IsStatoFatturaDefinitivo = True

        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Checks the invoices of the company first, then the batches table without a company filter,
    ''' and stops at the first hit with a matching message. True means only that the checks ran;
    ''' bImportata carries the answer.
    ''' </summary>
    Public Overridable Function VerificaGiaImportata(ByVal codditt As String, ByVal nomeFattura As String, ByVal idSdi As String, ByRef bImportata As Boolean, ByRef strMsg As String) As Boolean

        Dim strSQL As String = ""
        Dim dt As DataTable = Nothing

        Try
            bImportata = False

            'verifica se fattura già importata
            strSQL = "SELECT COUNT(1) FROM LANBERIA_FEPA_Fatture" & _
                    " WHERE codditt=" & CStrSQL(codditt) & " AND ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(idSdi)

            dt = OpenRecordset(strSQL)

            If NTSCInt(dt.Rows(0).Item(0)) > 0 Then
                bImportata = True
                strMsg = "Fattura [" & nomeFattura & "] già importata"
                Return True
            End If

            'verifica se nome fattura è un lotto
            strSQL = "SELECT COUNT(1) FROM LANBERIA_FEPA_Lotti" & _
                    " WHERE lo_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND lo_idSdi=" & CStrSQL(idSdi)

            dt = OpenRecordset(strSQL)

            If NTSCInt(dt.Rows(0).Item(0)) > 0 Then
                bImportata = True
                strMsg = "E' un lotto ed è stato già importato"
                Return True
            End If

            Return True
        Catch ex As Exception
            strMsg = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Stores an incoming PEC or SDI notification. It finds the invoice it refers to, skips it
    ''' silently when already stored, and applies its effects on invoice state inside one
    ''' transaction. It returns True when the notification is stored or was already present. It
    ''' returns False with msgErrore when no single invoice matches, the type is not handled or a
    ''' write fails.
    ''' </summary>
    Public Overridable Function TrattaNotificaPassiva(ByVal tipo As ZalvoLia.GestorePEC.TipoNotifica, ByVal n As Object, ByRef msgErrore As String) As Boolean

        Dim dNotificaPec As ZalvoLia.DatiNotificaPec = Nothing
        Dim dNotificaSdi As ZalvoLia.DatiNotificheSdi = Nothing
        Dim strNomeFattura As String = ""
        Dim strIdSdi As String = ""
        Dim strSQL As String = ""
        Dim dt As DataTable = Nothing
        Dim xmlText As String = ""
        Dim strErroriNotifica As String = ""
        Dim strErrore As String = ""
        Dim dbConn As DbConnection = Nothing

        Dim strNumLotto As String = ""
        Dim intAnnoFattLotto As Integer = 0
        Dim intPosizFattLotto As Integer = 0
        Dim found As Boolean = False

        Try
            msgErrore = ""

            ' A PEC receipt is matched through ie_uMsgIdPec, the id stored by
            ' SettaNotificaFatturaPassivaInviata when the outcome was sent. Exactly one invoice
            ' must match.
            If tipo = ZalvoLia.GestorePEC.TipoNotifica.Pec Then

                dNotificaPec = n

                ''Recupera nome e id sdi fattura dalla notifica
                strSQL = "SELECT ie_nome_fattura AS Nome, ie_id_sdi AS IdSdi FROM LANBERIA_FEPA_Fatture" & _
                " WHERE ie_uMsgIdPec=" & CStrSQL(dNotificaPec.uniqueMessageId_EmailFattura)

                dt = OpenRecordset(strSQL)

                If dt.Rows.Count = 0 Then
                    msgErrore = "Non è stata trovata nessuna fattura passiva con id messaggio (della notifica esito) = " & dNotificaPec.uniqueMessageId_EmailFattura
                    Return False
                ElseIf dt.Rows.Count > 1 Then
                    msgErrore = "E' stata trovata più di una fattura passiva con id messaggio (della notifica esito) = " & dNotificaPec.uniqueMessageId_EmailFattura
                    Return False
                End If

                strNomeFattura = NTSCStr(dt.Rows(0).Item("Nome"))
                strIdSdi = NTSCStr(dt.Rows(0).Item("IdSdi"))

                ''Verifica se notifica già importata
                strSQL = "SELECT COUNT(*) FROM LANBERIA_FEPA_Notifiche" & _
                    " WHERE fnp_tipo='P' " & _
                    " AND fnp_nome_fattura=" & CStrSQL(strNomeFattura) & " AND fnp_tipoPec=" & dNotificaPec.tipo & " AND fnp_uIdNotifica=" & CStrSQL(dNotificaPec.uniqueMessageId_EmailNotifica) & " AND fnp_idSdi=" & CStrSQL(strIdSdi)

                dt = OpenRecordset(strSQL)

                ' An already-stored notification returns True before any transaction is opened;
                ' the Finally block still deletes its files.
                If NTSCInt(dt.Rows(0).Item(0)) > 0 Then
                    Return True
                End If


                xmlText = GetContentFromFile(dNotificaPec.pathFileXml)

                dbConn = ApriDB()
                ApriTrans(dbConn)

                ' Saved as a PEC-type notification (bNotificaSdi False), with SDI type 0 and no
                ' error list.
                If Not SalvaNotificaPassiva(dbConn, False, strNomeFattura, strIdSdi, NTSCDate(dNotificaPec.dataArrivoMail), xmlText, dNotificaPec.tipo, dNotificaPec.oggetto, 0, "", "", dNotificaPec.uniqueMessageId_EmailNotifica, msgErrore) Then
                    AnnullaTrans()
                    Return False
                End If

                'Nel caso di accettazione o consegna della Pec annulla eventuale esito già inviato
                If dNotificaPec.tipo = ZalvoLia.DatiNotificaPec.TipoAvviso.Accettazione Or dNotificaPec.tipo = ZalvoLia.DatiNotificaPec.TipoAvviso.Consegna Then
                    If Not AnnullaEsitoInviato(dbConn, strNomeFattura, strIdSdi, msgErrore) Then
                        AnnullaTrans()
                        Return False
                    End If
                End If

                ChiudiTrans()


            ElseIf tipo = ZalvoLia.GestorePEC.TipoNotifica.Sdi Then

                '== Notifica SDI
                dNotificaSdi = n

                ' The XML text is read before the type switch, because every SDI branch that saves
                ' a notification stores the same text.
                xmlText = GetContentFromFile(dNotificaSdi.pathFileXml)

                'Prepara le stringa da inserire nel campo errori, se più di uno vengono concatenati con uno /r/n
                If Not dNotificaSdi.errori Is Nothing Then
                    ' Error lines are joined with CRLF and no leading separator: errors E1 and E2
                    ' give "E1" CRLF "E2".
                    For Each strError As String In dNotificaSdi.errori
                        strErroriNotifica &= IIf(strErroriNotifica = "", "", vbCrLf).ToString & strError
                    Next
                End If

                Select Case dNotificaSdi.tipo
                    ' A rejected outcome is matched through ie_msgIdComm. AnnullaEsitoInviato
                    ' clears that column, so a second copy of the same notice finds no row and
                    ' fails, which is why the message says it may already have been handled.
                    Case ZalvoLia.DatiNotificheSdi.TipoNotifica.SCARTO_ESITO_COMMITTENTE
                        '== Scarto esito
                        'Recupera nome e id sdi fattura dalla notifica
                        strSQL = "SELECT ie_nome_fattura AS Nome, ie_id_sdi AS IdSdi FROM LANBERIA_FEPA_Fatture" & _
                        " WHERE ie_msgIdComm=" & CStrSQL(dNotificaSdi.messageIdCommittente)

                        dt = OpenRecordset(strSQL)

                        If dt.Rows.Count = 0 Then
                            msgErrore = "Notifica scarto esito: non è stata trovata nessuna fattura passiva con id messaggio committente (della notifica esito) = " & dNotificaSdi.messageIdCommittente & vbCrLf & " la notifica di scarto esito potrebbe essere stata già trattata"
                            Return False
                        ElseIf dt.Rows.Count > 1 Then
                            msgErrore = "Notifica scarto esito: è stata trovata più di una fattura passiva con id messaggio committente (della notifica esito) = " & dNotificaSdi.messageIdCommittente & vbCrLf & " la notifica di scarto esito potrebbe essere stata già trattata"
                            Return False
                        End If

                        strNomeFattura = NTSCStr(dt.Rows(0).Item("Nome"))
                        strIdSdi = NTSCStr(dt.Rows(0).Item("IdSdi"))

                        ''Verifica se notifica già importata
                        strSQL = "SELECT COUNT(*) FROM LANBERIA_FEPA_Notifiche" & _
                            " WHERE fnp_tipo='S' " & _
                            " AND fnp_nome_fattura=" & CStrSQL(strNomeFattura) & " AND fnp_tipoSDI=" & dNotificaSdi.tipo & " AND fnp_uIdNotifica=" & CStrSQL(dNotificaSdi.uniqueMessageId_EmailNotifica) & " AND fnp_idSdi=" & CStrSQL(strIdSdi)

                        dt = OpenRecordset(strSQL)

                        If NTSCInt(dt.Rows(0).Item(0)) > 0 Then
                            Return True
                        End If

                        ' Inside the transaction the sent outcome is undone first, then the
                        ' notification is saved; a failure in either rolls back both.
                        dbConn = ApriDB()
                        ApriTrans(dbConn)


                        ''Rendi stato dell fattura come  non definitivo
                        If Not AnnullaEsitoInviato(dbConn, strNomeFattura, strIdSdi, msgErrore) Then
                            AnnullaTrans()
                            Return False
                        End If


                        ''Salva la notifica passiva
                        If Not SalvaNotificaPassiva(dbConn, True, strNomeFattura, strIdSdi, NTSCDate(dNotificaSdi.dataArrivoMail), xmlText, 0, "", dNotificaSdi.tipo, strErroriNotifica, dNotificaSdi.descrizione, dNotificaSdi.uniqueMessageId_EmailNotifica, msgErrore) Then
                            AnnullaTrans()
                            Return False
                        End If

                        ''Conferma
                        ChiudiTrans()

                    ' The name is taken from the notified file name with its extension removed,
                    ' and a remaining ".xml" removed too: "AA_B12.xml.p7m" becomes "AA_B12.xml"
                    ' and then "AA_B12", while "AA_B12.xml" becomes "AA_B12" in one step.
                    Case ZalvoLia.DatiNotificheSdi.TipoNotifica.Decorrenza_Termini
                        '== Decorrenza Termini
                        'Salva il nome file spezzando il percorso
                        strNomeFattura = Path.GetFileNameWithoutExtension(dNotificaSdi.nomeFileFattura)
                        If Path.GetExtension(strNomeFattura).ToLower = ".xml" Then
                            strNomeFattura = Path.GetFileNameWithoutExtension(strNomeFattura)
                        End If
                        strIdSdi = dNotificaSdi.idSdi


                        ' Batch position data, when present, is used below to single out one
                        ' invoice of a batch and to enrich the error text.
                        If dNotificaSdi.bRiferimentiFattura Then
                            strNumLotto = dNotificaSdi.numeroRiferimFattura
                            intAnnoFattLotto = NTSCInt(dNotificaSdi.annoRiferimFattura)
                            intPosizFattLotto = NTSCInt(dNotificaSdi.posizRiferimFattura)
                        End If

                        'Recupera nome fattura dalla notifica e verifica se è un lotto
                        strSQL = "SELECT lo_nome_fattura as Nome FROM LANBERIA_FEPA_Lotti" & _
                        " WHERE lo_nome_fattura=" & CStrSQL(strNomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND lo_idSdi=" & CStrSQL(strIdSdi)

                        dt = OpenRecordset(strSQL)

                        If dt.Rows.Count > 0 Then
                            strNomeFattura = NTSCStr(dt.Rows(0).Item("Nome"))
                            found = True
                        End If

                        If found Then


                            'Trattasi di un lotto, verifica se è già accettato: 
                            ' - se è già accettato vuol dire che è stata annullata la bacchetta della scadenza termini 
                            ' - se non è accettato mette come accettate tutte le eventuali fatture in esso contenuti che non hanno notifica accettazione
                            strSQL = "SELECT COUNT(*) FROM LANBERIA_FEPA_Lotti" & _
                                  " WHERE lo_nome_fattura=" & CStrSQL(strNomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND lo_idSdi=" & CStrSQL(strIdSdi) & " AND lo_accettatoDaSdi='S'"

                            dt = OpenRecordset(strSQL)

                            ' A batch already marked accepted returns True with no further writes.
                            If NTSCInt(dt.Rows(0).Item(0)) > 0 Then
                                Return True
                            Else

                                dbConn = ApriDB()
                                ApriTrans(dbConn)

                                ' Batch invoices are those whose name starts with the batch name,
                                ' with the same idSdi and no outcome sent yet. They are read on
                                ' the transaction's connection, and each gets its own copy of the
                                ' notification; the dedupe key includes the invoice name, so the
                                ' shared message id does not collide.
                                strSQL = "SELECT ie_nome_fattura, ie_id_sdi FROM LANBERIA_FEPA_Fatture" & _
                                    " WHERE ie_nome_fattura LIKE " & CStrSQL(strNomeFattura & "%") & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(strIdSdi) & " AND ie_notificaInviata='N'"

                                dt = OpenRecordset(strSQL, , dbConn)


                                For Each dr1 As DataRow In dt.Rows
                                    If Not SalvaNotificaPassiva(dbConn, True, NTSCStr(dr1.Item("ie_nome_fattura")), NTSCStr(dr1.Item("ie_id_sdi")), NTSCDate(dNotificaSdi.dataArrivoMail), xmlText, 0, "", dNotificaSdi.tipo, strErroriNotifica, dNotificaSdi.descrizione, dNotificaSdi.uniqueMessageId_EmailNotifica, msgErrore) Then
                                        AnnullaTrans()
                                        Return False
                                    End If
                                Next

                                'Mette tutte le eventuali fatture in esso contenuti che non hanno notifica accettazione come accettate

                                strSQL = "UPDATE LANBERIA_FEPA_Fatture" & _
                                    " SET ie_stato='A', ie_accettatoDaSdi='S'" & _
                                    " WHERE ie_nome_fattura LIKE " & CStrSQL(strNomeFattura & "%") & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(strIdSdi) & " AND ie_notificaInviata='N'"


                                If Execute(strSQL, , dbConn) = -1 Then
                                    msgErrore = "Errore in scrittura nel db delle fatture con decorrenza termini per lotto: " & strNomeFattura & " - id SDI: " & strIdSdi
                                    AnnullaTrans()
                                    Return False
                                End If


                                strSQL = "UPDATE LANBERIA_FEPA_Lotti" & _
                                       " SET lo_accettatoDaSdi='S'" & _
                                       " WHERE lo_nome_fattura=" & CStrSQL(strNomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND lo_idSdi=" & CStrSQL(strIdSdi)

                                If Execute(strSQL, , dbConn) = -1 Then
                                    msgErrore = "Errore in aggiornamento notifica decorrenza trattata per lotto con nome: " & strNomeFattura & " - id SDI: " & strIdSdi
                                    AnnullaTrans()
                                    Return False
                                End If

                                ChiudiTrans()

                            End If

                        Else
                            'Non è un lotto recupera nome da tabella fatture

                            strSQL = "SELECT ie_nome_fattura AS Nome FROM LANBERIA_FEPA_Fatture "
                            ' Without batch references the invoice must match name and idSdi
                            ' exactly. With them, the name is used as a prefix and batch number,
                            ' year and position must all match; either way exactly one row is
                            ' required.
                            If Not dNotificaSdi.bRiferimentiFattura Then
                                strSQL &= "WHERE ie_nome_fattura=" & CStrSQL(strNomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(strIdSdi)
                            Else
                                strSQL &= "WHERE ie_nome_fattura LIKE " & CStrSQL(strNomeFattura & "%") & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(strIdSdi) & " AND ie_lotto_numFatt=" & CStrSQL(strNumLotto) & " AND ie_lotto_annoFatt=" & intAnnoFattLotto & _
                                " AND ie_lotto_posizFatt=" & intPosizFattLotto
                            End If

                            dt = OpenRecordset(strSQL, , dbConn)

                            If dt.Rows.Count = 0 Then
                                msgErrore = "Notifica decorrenza termini: non è stata trovata nessuna fattura passiva con nome fattura = " & dNotificaSdi.nomeFileFattura & " - id SDI: " & strIdSdi

                                If strNumLotto.Trim <> "" Then
                                    msgErrore &= " - [Dati in lotto] numero: " & strNumLotto & " - anno: " & intAnnoFattLotto & " - posizione: " & intPosizFattLotto
                                End If

                                Return False
                            ElseIf dt.Rows.Count > 1 Then
                                msgErrore = "Notifica decorrenza termini: è stata trovata più di una fattura passiva con nome fattura = " & dNotificaSdi.nomeFileFattura & " - id SDI: " & strIdSdi

                                If strNumLotto.Trim <> "" Then
                                    msgErrore &= " - [Dati in lotto] numero: " & strNumLotto & " - anno: " & intAnnoFattLotto & " - posizione: " & intPosizFattLotto
                                End If

                                Return False
                            End If

                            strNomeFattura = NTSCStr(dt.Rows(0).Item("Nome"))

                            'verifica se notifica già importata
                            strSQL = "SELECT COUNT(*) FROM LANBERIA_FEPA_Notifiche" & _
                                " WHERE fnp_tipo='S' " & _
                                " AND fnp_nome_fattura=" & CStrSQL(strNomeFattura) & " AND fnp_idSdi=" & CStrSQL(strIdSdi) & " AND fnp_tipoSDI=" & dNotificaSdi.tipo & " AND fnp_uIdNotifica=" & CStrSQL(dNotificaSdi.uniqueMessageId_EmailNotifica)

                            dt = OpenRecordset(strSQL)

                            If NTSCInt(dt.Rows(0).Item(0)) > 0 Then
                                Return True
                            End If


                            ' Inside the transaction the invoice is set to 'A' and accepted before
                            ' the notification row is written, and both are committed together.
                            dbConn = ApriDB()
                            ApriTrans(dbConn)

                            'set vuol dire ignorare gli stati di scarto o incasso precedenti, quindi mettere almeno accettata
                            strSQL = "UPDATE LANBERIA_FEPA_Fatture" & _
                                " SET ie_stato='A', ie_accettatoDaSdi='S'" & _
                                " WHERE ie_nome_fattura=" & CStrSQL(strNomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(strIdSdi)

                            If Execute(strSQL, , dbConn) = -1 Then
                                msgErrore = "Errore in scrittura nel db delle fatture importate per fattura con nome: " & strNomeFattura & " - id SDI: " & strIdSdi
                                AnnullaTrans()
                                Return False
                            End If


                            If Not SalvaNotificaPassiva(dbConn, True, strNomeFattura, strIdSdi, NTSCDate(dNotificaSdi.dataArrivoMail), xmlText, 0, "", dNotificaSdi.tipo, strErroriNotifica, dNotificaSdi.descrizione, dNotificaSdi.uniqueMessageId_EmailNotifica, msgErrore) Then
                                AnnullaTrans()
                                Return False
                            End If

                            ChiudiTrans()
                        End If


                    ' Any other SDI notification type is refused with a message and nothing is
                    ' written.
                    Case Else
                        msgErrore = "Il tipo notifica " & dNotificaSdi.tipo & " non è gestito"
                        Return False

                End Select


            End If

            ' Also reached when tipo is neither Pec nor Sdi, in which case nothing is done.
            Return True
        Catch ex As Exception
            ' An open transaction is rolled back and its connection closed before the exception
            ' text is returned.
            If IsInTrans() Then
                AnnullaTrans()

                If dbConn.State = ConnectionState.Open Then dbConn.Close()
            End If
            msgErrore = ex.ToString

            Return False
        Finally

            'Cancella il file della notifica dopo averla trattata/salvata
            If tipo = ZalvoLia.GestorePEC.TipoNotifica.Pec Then
                CancellazioneFile(CType(n, ZalvoLia.DatiNotificaPec).pathFileXml)
                CancellazioneFile(CType(n, ZalvoLia.DatiNotificaPec).pathFileEml)
            ElseIf tipo = ZalvoLia.GestorePEC.TipoNotifica.Sdi Then
                CancellazioneFile(CType(n, ZalvoLia.DatiNotificheSdi).pathFileXml)
                CancellazioneFile(CType(n, ZalvoLia.DatiNotificheSdi).pathFileEml)
            End If

        End Try
    End Function

    ''' <summary>
    ''' Any exception from File.Delete is swallowed; File.Delete itself does nothing for a path that
    ''' does not exist.
    ''' </summary>
    Public Overridable Sub CancellazioneFile(ByVal pathFile As String)
        Try
            File.Delete(pathFile)
        Catch

        End Try
    End Sub


    ''' <summary>
    ''' Puts an invoice not yet accepted (ie_accettatoDaSdi 'N') back among those awaiting an
    ''' outcome. It sets ie_notificaInviata to 'N' and clears both message ids, which makes it
    ''' visible again to GetFatturePerInviareEsito. Accepted invoices are left untouched. It runs on
    ''' the caller's connection and never commits.
    ''' </summary>
    Public Overridable Function AnnullaEsitoInviato(ByRef dbConn As DbConnection, ByVal nomeFattura As String, ByVal idSdi As String, ByRef msgErrore As String) As Boolean

        Dim strSQL As String = ""
        Dim dt As DataTable = Nothing
        Dim strNumLotto As String = ""

        Try


            ''Rendi stato dell fattura come  non definitivo
            '' (* attuale logica: il numero lotto dice se l'esito è stato un esito lotto/batch o singolo/sincrono)
            strSQL = "SELECT ie_lotto_numFatt, ie_id_sdi FROM LANBERIA_FEPA_Fatture" & _
                    " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(idSdi) & " AND ie_accettatoDaSdi='N'"

            dt = OpenRecordset(strSQL, , dbConn)

            If dt.Rows.Count > 0 Then
                strNumLotto = NTSCStr(dt.Rows(0).Item("ie_lotto_numFatt"))

                strSQL = "UPDATE LANBERIA_FEPA_Fatture SET ie_notificaInviata='N' ,ie_msgIdComm=NULL ,ie_uMsgIdPec=NULL" & _
                    " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(idSdi) & " AND ie_accettatoDaSdi='N'"

                If Execute(strSQL, , dbConn) = -1 Then
                    msgErrore = "Errore in aggiornamento flag notifica accettazione (causa notifica sdi) inviata per fattura con nome= " & nomeFattura & " - id SDI: " & idSdi
                    Return False
                End If


                'Verifica se il lotto è stato accettato, se si vuol dire che la scadenza termini è già trattata e la fattura è da accettare
                If strNumLotto.Trim <> "" Then

                    If Not GetDatiLotto(dbConn, idSdi, dt, msgErrore) Then
                        Return False
                    End If

                    If IIf(NTSCStr(dt.Rows(0).Item("lo_accettatoDaSdi")).ToUpper = "S", True, False) Then

                        strSQL = "UPDATE LANBERIA_FEPA_Fatture" & _
                        " SET ie_stato='A', ie_accettatoDaSdi='S'" & _
                        " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(idSdi)

                        If Execute(strSQL, , dbConn) = -1 Then
                            msgErrore = "Errore in aggiornamento nel db delle fatture accettate per fattura con nome: " & nomeFattura & " - id SDI: " & idSdi
                            Return False
                        End If
                    End If
                End If

            End If

            Return True

        Catch ex As Exception
            msgErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Lists, across all companies, invoices received through provider 'PEC' that are not accepted,
    ''' have no outcome sent and have a status other than 'N'. The aliases are the column names the
    ''' caller reads.
    ''' </summary>
    Public Overridable Function GetFatturePerInviareEsito(ByRef dtFatture As DataTable, ByRef msgErrore As String) As Boolean
        Dim strSQL As String = ""
        Try

            strSQL = "SELECT ie_nome_fattura AS nomeFattura, " &
                    "ie_lotto_numFatt AS numFattLotto, " &
                    "ie_lotto_annoFatt AS annoFattLotto, " &
                    "ie_lotto_posizFatt As posizFattLotto, " &
                    "ie_id_sdi AS idSdi, " &
                    "ie_numDoc AS numDoc, " &
                    "ie_dataDoc AS dataDoc, " &
                    "ie_stato AS stato, " &
                    "ie_motivo_rif AS motiviRifiuto, " &
                    "ie_file_name AS NomeCompleto" &
                    " FROM LANBERIA_FEPA_Fatture" & _
                    " WHERE ie_accettatoDaSdi = 'N' " & _
                    " AND ie_notificaInviata = 'N' AND ie_stato<>'N' AND ie_id_provider='PEC'"
            dtFatture = OpenRecordset(strSQL)

            GetFatturePerInviareEsito = True
        Catch ex As Exception
            msgErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Marks the outcome as sent and stores the two message ids that TrattaNotificaPassiva later
    ''' uses to match PEC receipts (ie_uMsgIdPec) and rejected-outcome notices (ie_msgIdComm). It
    ''' has no company filter.
    ''' </summary>
    Public Overridable Function SettaNotificaFatturaPassivaInviata(ByVal nomeFattura As String, ByVal idSdi As String, ByVal msgIdComm As String, ByVal uMsgIdPec As String, ByRef msgErrore As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "UPDATE LANBERIA_FEPA_Fatture SET ie_notificaInviata='S' ,ie_msgIdComm=" & CStrSQL(msgIdComm) & ",ie_uMsgIdPec=" & CStrSQL(uMsgIdPec) &
                " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND " &
                "ie_id_sdi=" & CStrSQL(idSdi)

            Execute(strSQL)

            SettaNotificaFatturaPassivaInviata = True
        Catch ex As Exception
            msgErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Nothing, empty or whitespace-only text becomes the SQL literal null. Other text goes through
    ''' CStrSQL untrimmed, so " A " keeps its spaces.
    ''' </summary>
    Public Overridable Function CStrSQL_Pers(ByVal valore As String) As String
        If String.IsNullOrEmpty(valore) Then
            Return "null"
        ElseIf valore.Trim = "" Then
            Return "null"
        Else
            Return CStrSQL(valore)
        End If
    End Function

    ''' <summary>
    ''' A value equal to #1/1/1900# becomes null; any other date, including a later time on that
    ''' same day, goes through CDataSQL.
    ''' </summary>
    Public Overridable Function CDataSQL_Pers(ByVal valore As Date) As String
        If NTSCDate(valore) = #1/1/1900# Then
            Return "null"
        Else
            Return CDataSQL(valore)
        End If
    End Function

    ''' <summary>
    ''' Finds a supplier (an_tipo 'F') by VAT number whose validity range contains the document
    ''' date, optionally within one ledger (an_codmast). One match sets conto. With several, the
    ''' search is repeated among active accounts (an_status 'A'): one active match sets conto,
    ''' otherwise bMultiesistenza is True and conto stays 0. No match at all leaves conto 0 and
    ''' bMultiesistenza False.
    ''' </summary>
    Public Overridable Function GetFornitoreByPartitaIva(ByVal strDitta As String, ByVal partitaIva As String, ByVal mastroFiltro As Integer, ByVal strDataDoc As String,
                                                         ByRef conto As Integer, ByRef strErrore As String, ByRef bMultiesistenza As Boolean) As Boolean
        'Prende per primo il fornitore valido, se non esiste prende il fornitore senza data valida.
        Dim strsql As String = ""

        Dim dt As DataTable = New DataTable
        bMultiesistenza = False
        Try
            conto = 0
            strsql = "SELECT an_conto FROM anagra" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND an_tipo = 'F' AND an_pariva = " & CStrSQL(partitaIva) & " And " & CDataSQL(strDataDoc) & " >=an_datini  And " &
                     CDataSQL(strDataDoc) & " <= an_datfin"
            If mastroFiltro <> 0 Then
                strsql = strsql & " And an_codmast=" & mastroFiltro
            End If
            strsql = strsql & " ORDER BY an_conto DESC"


            dt = OpenRecordset(strsql)

            If dt.Rows.Count = 1 Then
                conto = NTSCInt(dt.Rows(0).Item("an_conto"))
            End If

            If dt.Rows.Count > 1 Then

                strsql = "Select an_conto FROM anagra" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " And an_tipo = 'F' AND an_pariva = " & CStrSQL(partitaIva) & "and an_status='A' " & "  And " & CDataSQL(strDataDoc) & " " & " >=an_datini " & " And " &
                   CDataSQL(strDataDoc) & " " & " <=an_datfin"
                If mastroFiltro <> 0 Then
                    strsql = strsql & " AND an_codmast=" & mastroFiltro
                End If
                strsql = strsql & " ORDER BY an_conto DESC"
                dt = OpenRecordset(strsql)

                If dt.Rows.Count = 1 Then

                    conto = NTSCInt(dt.Rows(0).Item("an_conto"))
                Else
                    bMultiesistenza = True
                End If

            End If

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function


    ''' <summary>
    ''' Same search by tax code instead of VAT number. Several matches with no single active one
    ''' leave conto at 0, and no multiple-match flag is reported.
    ''' </summary>
    Public Overridable Function GetFornitoreByCodFiscale(ByVal strDitta As String, ByVal codFiscale As String, ByVal mastroFiltro As Integer, ByVal strDataDoc As String, ByRef conto As Integer, ByRef strErrore As String) As Boolean
        Dim strsql As String = ""

        Dim dt As DataTable = New DataTable
        Try
            conto = 0
            strsql = "SELECT an_conto FROM anagra" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND an_tipo = 'F' AND an_codfis = " & CStrSQL(codFiscale) & " And " & CDataSQL(strDataDoc) & "  >= an_datini  And " & CDataSQL(strDataDoc) & "  <=an_datfin"
            If mastroFiltro <> 0 Then
                strsql = strsql & " AND an_codmast=" & mastroFiltro
            End If
            strsql = strsql & " ORDER BY an_conto DESC"


            dt = OpenRecordset(strsql)
            If dt.Rows.Count = 1 Then
                conto = NTSCInt(dt.Rows(0).Item("an_conto"))
            End If
            If dt.Rows.Count > 1 Then
                strsql = "SELECT an_conto FROM anagra" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND an_tipo = 'F' AND an_codfis = " & CStrSQL(codFiscale) & " And " & CDataSQL(strDataDoc) & "  >= an_datini  And " & CDataSQL(strDataDoc) & "  <= an_datfin and an_status='A'  "
                If mastroFiltro <> 0 Then
                    strsql = strsql & " AND an_codmast=" & mastroFiltro
                End If
                strsql = strsql & " ORDER BY an_conto DESC"
                dt = OpenRecordset(strsql)
                If dt.Rows.Count = 1 Then
                    conto = NTSCInt(dt.Rows(0).Item("an_conto"))

                End If

            End If


            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function


    ''' <summary>
    ''' numAttuale stays "" when no counter row exists, which lets the caller pass bNew True to
    ''' ScriviNumeratoreNotificaFattPass.
    ''' </summary>
    Public Overridable Function LeggiNumeratoreNotificaFattPass(ByVal nomeFattura As String, ByVal idSdi As String, ByRef numAttuale As String, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""
        Dim dt As DataTable = Nothing

        Try
            numAttuale = ""

            strSQL = "SELECT fnn_numeratore FROM LANBERIA_FEPA_Notifiche_Numeratori" & _
                     " WHERE fnn_nome_fattura=" & CStrSQL(nomeFattura) & " AND fnn_idsdi=" & CStrSQL(idSdi)

            dt = OpenRecordset(strSQL)

            If dt.Rows.Count > 0 Then
                numAttuale = NTSCStr(dt.Rows(0).Item("fnn_numeratore"))
            End If

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' bNew chooses INSERT or UPDATE, so it must reflect whether the row exists. An UPDATE of a
    ''' missing row changes nothing, and an INSERT of an existing pair depends on the table's
    ''' constraints.
    ''' </summary>
    Public Overridable Function ScriviNumeratoreNotificaFattPass(ByVal nomeFattura As String, ByVal idSdi As String, ByVal bNew As Boolean, ByVal numeratore As String, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""


        Try

            If bNew Then
                strSQL = "INSERT INTO LANBERIA_FEPA_Notifiche_Numeratori (fnn_nome_fattura, fnn_idsdi, fnn_numeratore" &
                ") VALUES (" & CStrSQL(nomeFattura) & "," & CStrSQL(idSdi) & "," & CStrSQL(numeratore) & ")"
                Execute(strSQL)
            Else
                strSQL = "UPDATE LANBERIA_FEPA_Notifiche_Numeratori SET fnn_numeratore=" & CStrSQL(numeratore) & _
                     " WHERE fnn_nome_fattura=" & CStrSQL(nomeFattura) & " AND fnn_idsdi=" & CStrSQL(idSdi)
                Execute(strSQL)
            End If

            Return True

        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Deletes the invoice's notifications and then the invoice row in one transaction, by name and
    ''' idSdi in any company.
    ''' </summary>
    Public Overridable Function CancellazioneFattura(ByVal nomeFattura As String, ByVal idSdi As String, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""
        Dim dbConn As DbConnection = Nothing

        Try
            dbConn = ApriDB()
            ApriTrans(dbConn)

            strSQL = "DELETE LANBERIA_FEPA_Notifiche WHERE fnp_nome_fattura=" & CStrSQL(nomeFattura) & " AND fnp_idSdi=" & CStrSQL(idSdi)
            Execute(strSQL, , dbConn)

            strSQL = "DELETE LANBERIA_FEPA_Fatture WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_sdi=" & CStrSQL(idSdi)
            Execute(strSQL, , dbConn)

            ChiudiTrans()
            CancellazioneFattura = True

        Catch ex As Exception
            If IsInTrans() Then AnnullaTrans()
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Returns the notification list without the fnp_xml text; the XML of a single notification is
    ''' loaded separately by GetXmlNotifica through fnp_idNotifica.
    ''' </summary>
    Public Overridable Function GetNotificheFattura(ByVal nomeFattura As String, ByVal idSdi As String, ByRef dtTable As DataTable) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT fnp_idNotifica, fnp_nome_fattura, fnp_tipo, fnp_dataArrivoMail, fnp_tipoPec, fnp_oggetto, fnp_tipoSDI, fnp_errori, fnp_descrizione, fnp_uIdNotifica FROM LANBERIA_FEPA_Notifiche" & _
                " WHERE fnp_nome_fattura=" & CStrSQL(nomeFattura) & " AND fnp_idSdi=" & CStrSQL(idSdi)

            dtTable = OpenRecordset(strSQL)

            GetNotificheFattura = True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function


    ''' <summary>
    ''' Returns an_conto when exactly one LANBERIA_FE_AnagraExt row links this alternative VAT
    ''' number to that account in the company, otherwise 0. Errors go to GestErr and return the
    ''' Integer default 0.
    ''' </summary>
    Public Overridable Function ChekContoByPIva(ByVal CodiceDitta As String, ByVal an_conto As Integer, ByVal PivaAlternativa As String) As Integer

        Dim strsql As String = ""


        Try

            strsql = "SELECT hh_conto FROM LANBERIA_FE_AnagraExt" &
                     " WHERE hh_parivalternativa=" & CStrSQL(PivaAlternativa) & " AND codditt=" & CStrSQL(CodiceDitta) & "" &
                     " AND hh_conto=" & NTSCInt(an_conto)


            Dim dt As DataTable = OpenRecordset(strsql)
            If dt.Rows.Count = 1 Then
                Return NTSCInt(dt.Rows(0).Item("hh_conto"))
            Else
                Return 0
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Returns the first row of supplier contact data from the invoice's header
    ''' (LANBERIA_FE_Header), with short column aliases, or Nothing when there is no row or the
    ''' query fails.
    ''' </summary>
    Public Overridable Function GetInfoAnagrafica(ByVal CodiceDitta As String,
                                                  ByVal NomeFattura As String,
                                                  ByVal IdSdi As String) As DataRow


        Dim strsql As String = ""
        Dim ds As DataTable
        Dim dr As DataRow = Nothing

        Try

            strsql = "select   [CedPrestIdPaese]  as IdPaese  " & vbNewLine & _
                  "  ,[CedPrestNome] as Nome	          ,[CedPrestCognome] As Cognome       ,[CedPrestTitolo]  As Titolo        ,[CedPresCodEORI] as CodEORI " & vbNewLine & _
                  "  ,[SedeIndirizzo]   as Indir        ,[SedeNumeroCivico]  as NumCiv       ,[SedeCAP]   as Cap                  ,[SedeComune]   as Citta       " & vbNewLine & _
                  "  ,[SedeProvincia]     as Prov         ,[SedeNazione]       as Stato         ,[StabOrgIndirizzo]   as StbOrIndir            ,[StabOrgNumeroCivico] as StbOrNumCiv  " & vbNewLine & _
                  "  ,[StabOrgCAP]             as    StbOrCAP       ,[StabOrgComune]    as StbOrCitta        ,[StabOrgProvincia] as  StbOrProv " & vbNewLine & _
                  "  ,[StabOrgNazione] as   StbOrStato       ,[Telefono]  as  Telef      ,[FAX]       as  Fax        ,[Email] as Email " & vbNewLine & _
                    "From [LANBERIA_FEPA_Fatture]  " & _
                   "  inner Join [LANBERIA_FE_Header] on [LANBERIA_FE_Header].ID_DatiGenerali=[LANBERIA_FEPA_Fatture].ie_Id_DatiGenerali" & _
                    " WHERE codditt = " & CStrSQL(CodiceDitta) & " AND ie_nome_fattura=" & CStrSQL(NomeFattura) & " and ie_id_sdi= " & CStrSQL(IdSdi)


            ds = OpenRecordset(strsql)

            If Not ds Is Nothing And ds.Rows.Count > 0 Then
                dr = ds.Rows(0)
            End If

            Return dr
        Catch ex As Exception
            GestErr(ex, Me)
            Return dr
        End Try
    End Function

    ''' <summary>
    ''' Resolves the supplier account for an alternative VAT number. When neither
    ''' LANBERIA_FE_AnagraExt nor the optional an_parivagi column knows the number, contoBus from
    ''' the invoice is returned unchanged. Otherwise exactly one matching supplier must remain,
    ''' narrowed by tax code when one is given; any ambiguity returns 0. Errors go to GestErr and
    ''' return 0.
    ''' </summary>
    Public Overridable Function GetContoByPIva(ByVal CodiceDitta As String, ByVal codFiscale As String, ByVal contoBus As Integer, ByVal PivaAlternativa As String) As Integer
        Try
            Dim strSQLExt As String = String.Format("SELECT * 
                        FROM LANBERIA_FE_AnagraExt
                        WHERE hh_parivalternativa={0}
                            AND codditt={1}", CStrSQL(PivaAlternativa), CStrSQL(CodiceDitta))
            Dim strSQL As String
            Dim dtExt As DataTable = OpenRecordset(strSQLExt)
            Dim checkAnParivagi As Boolean

            'Se non trovo nessun record nella tabella ext, provo a cercare sul campo anparivagi
            If dtExt.Rows.Count = 0 Then
                ' The INFORMATION_SCHEMA lookup tells whether anagra has an an_parivagi column;
                ' without it the function returns contoBus at once.
                strSQLExt = "SELECT TOP 1 COLUMN_NAME
                            FROM INFORMATION_SCHEMA.COLUMNS
                            WHERE TABLE_NAME = N'anagra'
	                            AND COLUMN_NAME = N'an_parivagi'"
                If OpenRecordset(strSQLExt).Rows.Count > 0 Then
                    checkAnParivagi = True

                    'Se trovo un'anagrafica che ha anche l'anagrafica gi controllo e come conto prendo quello della fattura indicato sull'header.
                    strSQLExt = String.Format("SELECT an_parivagi FROM anagra 
                                WHERE an_parivagi={0} 
                                    AND codditt={1}", CStrSQL(PivaAlternativa), CStrSQL(CodiceDitta))

                    If OpenRecordset(strSQLExt).Rows.Count = 0 Then Return contoBus
                Else
                    Return contoBus
                End If
            End If

            'In strSQL ho solo la select del conto
            strSQL = String.Format("SELECT DISTINCT an_conto
                            FROM anagra 
                            LEFT OUTER Join LANBERIA_FE_AnagraExt ON LANBERIA_FE_AnagraExt.codditt = anagra.codditt
                                AND LANBERIA_FE_AnagraExt.hh_conto = anagra.an_conto
                            WHERE anagra.codditt={0} AND an_tipo='F'", CStrSQL(CodiceDitta))
            ' checkAnParivagi stays False whenever LANBERIA_FE_AnagraExt already had a matching
            ' row, so an_parivagi is searched only on the path above.
            If checkAnParivagi Then
                strSQL &= String.Format("AND (an_pariva={0} OR LANBERIA_FE_AnagraExt.hh_parivalternativa={1} OR an_parivagi={2})",
                                        CStrSQL(PivaAlternativa), CStrSQL(PivaAlternativa), CStrSQL(PivaAlternativa))
            Else
                strSQL &= String.Format("AND (an_pariva={0} OR LANBERIA_FE_AnagraExt.hh_parivalternativa={1})",
                                        CStrSQL(PivaAlternativa), CStrSQL(PivaAlternativa))
            End If

            'Controllo per codice Fiscale
            If codFiscale.Trim <> "" Then
                ' With a tax code, one supplier with that exact code wins. Failing that, one
                ' candidate with a blank or NULL code is accepted, and anything else returns 0.
                ' Example: two VAT matches, one with the invoice's tax code, give that account.
                strSQLExt = strSQL & " AND an_codfis = " & CStrSQL(codFiscale)
                Dim dt As DataTable = OpenRecordset(strSQLExt)
                If dt.Rows.Count = 1 Then
                    Return NTSCInt(dt.Rows(0).Item("an_conto"))
                Else
                    strSQLExt = strSQL & " AND (isnull ( anagra.an_codfis,'') ='') "
                    dt = OpenRecordset(strSQLExt)
                    If dt.Rows.Count = 1 Then
                        Return NTSCInt(dt.Rows(0).Item("an_conto"))
                    Else
                        Return 0
                    End If
                End If
            End If

            'Verifico se le informazioni della tabella ext soddisfano le condizioni
            Dim dt2 As DataTable = OpenRecordset(strSQL)
            If dt2.Rows.Count = 1 Then
                Return NTSCInt(dt2.Rows(0).Item("an_conto"))
            Else
                Return 0
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function
    ''' <summary>
    ''' Returns contoBus unless both tax codes are present and differ after trimming and
    ''' lower-casing, in which case it returns 0. A blank tax code or a contoBus of 0 or less skips
    ''' the check, and so does an account row that does not exist; contoBus comes back unchanged.
    ''' </summary>
    Public Overridable Function GetchekCodFiscale(ByVal CodiceDitta As String, ByVal codFiscale As String, ByVal contoBus As Integer) As Integer

        Dim strsql As String = ""
        Dim ds As DataTable
        Dim strcodfis As String = ""

        Try

            If codFiscale.Trim <> "" And contoBus > 0 Then

                strsql = "SELECT *FROM anagra" &
                        "  WHERE anagra.codditt = " & CStrSQL(CodiceDitta) & " AND an_conto=" & CStrSQL(contoBus)

                ds = OpenRecordset(strsql)

                If ds.Rows.Count > 0 Then
                    strcodfis = NTSCStr(ds.Rows(0).Item("an_codfis"))
                    If codFiscale.Trim <> "" And strcodfis.Trim <> "" Then
                        If strcodfis.Trim.ToLower <> codFiscale.Trim.ToLower Then
                            Return 0
                        End If
                    End If
                End If
            End If

            Return contoBus
        Catch ex As Exception
            GestErr(ex, Me)
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' Checks the account against the invoice VAT number. A missing account or a different
    ''' an_pariva gives 0, but an equal an_parivagi (when the column exists) or an equal alternative
    ''' VAT in the first LANBERIA_FE_AnagraExt row of the account restores contoBus. Example:
    ''' an_pariva X, invoice VAT Y, extension value Y returns the account. A blank VAT or contoBus
    ''' of 0 or less returns contoBus unchanged.
    ''' </summary>
    Public Overridable Function GetchekPartitaIva(ByVal CodiceDitta As String, ByVal partitaiva As String, ByVal contoBus As Integer) As Integer

        Dim ContoP As Integer = contoBus
        Dim strsql As String = ""
        Dim ds As DataTable
        Dim strpariva As String = ""

        Try

            If partitaiva.Trim <> "" And contoBus > 0 Then
                strsql = String.Format("SELECT *
                          FROM anagra
                          WHERE anagra.codditt={0}
                            AND an_conto={1}", CStrSQL(CodiceDitta), CStrSQL(contoBus))

                ds = OpenRecordset(strsql)

                If ds.Rows.Count > 0 Then
                    strpariva = NTSCStr(ds.Rows(0).Item("an_pariva"))
                    If partitaiva.Trim.ToLower <> "" And strpariva.Trim.ToLower <> "" Then
                        If strpariva.Trim.ToLower <> partitaiva.Trim.ToLower Then
                            ContoP = 0
                        End If
                    End If
                Else
                    ContoP = 0
                End If

                If ContoP = 0 And ds.Rows.Count > 0 AndAlso ds.Columns.Contains("an_parivagi") Then
                    strpariva = NTSCStr(ds.Rows(0).Item("an_parivagi"))
                    If partitaiva.Trim.ToLower <> "" And strpariva.Trim.ToLower <> "" Then
                        If strpariva.Trim.ToLower = partitaiva.Trim.ToLower Then
                            ContoP = contoBus
                        End If
                    End If
                End If

                ' While the result is still 0, an alternative VAT in LANBERIA_FE_AnagraExt for this
                ' account can restore contoBus.
                If ContoP = 0 Then
                    strsql = String.Format("SELECT * 
                        FROM LANBERIA_FE_AnagraExt
                        WHERE   hh_conto={0}
                        AND codditt={1}", CStrSQL(contoBus), CStrSQL(CodiceDitta))
                    ds = OpenRecordset(strsql)
                    If ds.Rows.Count > 0 Then
                        strpariva = NTSCStr(ds.Rows(0).Item("hh_parivalternativa"))
                        If partitaiva.Trim.ToLower <> "" And strpariva.Trim.ToLower <> "" Then
                            If strpariva.Trim.ToLower = partitaiva.Trim.ToLower Then
                                ContoP = contoBus
                            End If
                        End If
                    End If
                End If
            End If

            Return ContoP

        Catch ex As Exception
            GestErr(ex, Me)
            Return 0
        End Try

    End Function

    ''' <summary>
    ''' True when contoBus is a supplier account whose validity range contains the document date;
    ''' False on no match or on error.
    ''' </summary>
    Public Overridable Function GetchekContoFornitoreValido(ByVal strDitta As String,
                                                            ByVal strDataDoc As String,
                                                            ByVal contoBus As Integer) As Boolean
        Try

            Dim strsql As String = "SELECT an_conto FROM anagra" & _
                     " WHERE codditt = " & CStrSQL(strDitta) & " AND an_tipo = 'F' AND an_conto = " & contoBus & " And " & CDataSQL(strDataDoc) & " >=an_datini  And " &
                     CDataSQL(strDataDoc) & " <= an_datfin"
            Dim ds As DataTable = OpenRecordset(strsql)

            If ds.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' strXml is left as passed in when no notification has that id.
    ''' </summary>
    Public Overridable Function GetXmlNotifica(ByVal idNotifica As Integer, ByRef strXml As String) As Boolean

        Dim strSQL As String = ""
        Dim dt As DataTable = Nothing

        Try
            strSQL = "SELECT fnp_xml FROM LANBERIA_FEPA_Notifiche" & _
                     " WHERE fnp_idNotifica=" & idNotifica

            dt = OpenRecordset(strSQL)

            If dt.Rows.Count > 0 Then
                strXml = NTSCStr(dt.Rows(0).Item("fnp_xml"))
            End If


            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' The incoming strErrore is appended to the description before the insert: "Import" and
    ''' "timeout" give "Import - timeout". On failure strErrore is overwritten with the exception
    ''' text. The timestamp comes from the server through GETDATE().
    ''' </summary>
    Public Overridable Function ScriviLog(ByVal nomeFattura As String, ByVal idSdi As String, ByVal descrizione As String, ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""

        descrizione = descrizione & " - " & strErrore

        Try


            strSQL = "INSERT INTO LANBERIA_FEPA_Log (lg_nome_fattura, lg_idsdi, lg_descrizione, lg_data" &
                ") VALUES (" & CStrSQL(nomeFattura) & "," & CStrSQL(idSdi) & "," & CStrSQL(descrizione) & ",GETDATE())"

            Execute(strSQL)

            ScriviLog = True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Runs stored procedure dbo.SP_LANBERIA_FE_fcancella with the integer id appended to the EXEC
    ''' text.
    ''' </summary>
    Public Overridable Function CancellazioneFatturaInBusiness(ByVal idBusiness As Integer, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""

        Try

            strSQL = "EXEC dbo.SP_LANBERIA_FE_fcancella " & idBusiness

            Execute(strSQL)

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' A causale is valid when tabcauc holds it with tb_segnoiva 'D' for an invoice (bFattura True)
    ''' or 'A' otherwise. The return value only tells whether the query ran.
    ''' </summary>
    Public Overridable Function ControlloValiditaCausaleContabile(ByVal causaleContabile As Integer, ByVal bFattura As Boolean, ByRef bValida As Boolean) As Boolean
        Dim strsql As String = ""


        bValida = False

        Try


            strsql = "SELECT 1 from tabcauc where tb_codcauc = " & causaleContabile & " and tb_segnoiva = "

            If bFattura Then
                strsql = strsql & "'D'"

            Else
                strsql = strsql & "'A'"

            End If

            If OpenRecordset(strsql).Rows.Count > 0 Then
                bValida = True
            End If


            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Finds the fiscal year (tabesco) whose range contains the date, then the tabanaz row that
    ''' names it. It returns "C" when the year equals tb_escomp, "P" when it matches only
    ''' tb_escompp, and "A" when no year or tabanaz row is found or on error. Example: year 7 with
    ''' tb_escomp 8 and tb_escompp 7 gives "P". Finally runs after each Exit Function and clears the
    ''' table.
    ''' </summary>
    Public Overridable Function TipoEsercizio(ByVal strDitta As String, ByVal strData As String) As String
        Dim esco As Integer = 0
        Dim sql As String = ""
        Dim dtTable As New DataTable

        Try
            TipoEsercizio = "A"
            sql = "SELECT tb_codesco FROM tabesco" & _
                " WHERE codditt = " & CStrSQL(strDitta) & " AND tb_dtineser <= " & CDataSQL(strData) & _
                " AND tb_dtfieser >= " & CDataSQL(strData)
            dtTable = OpenRecordset(sql)

            If dtTable.Rows.Count = 0 Then
                TipoEsercizio = "A"
                Exit Function
            End If

            esco = NTSCInt(dtTable.Rows(0).Item("tb_codesco"))

            dtTable.Clear()
            dtTable.Dispose()

            sql = "SELECT tb_escomp, tb_escompp FROM tabanaz" & _
                " WHERE codditt = " & CStrSQL(strDitta) & " AND (tb_escomp = " & esco & " OR tb_escompp = " & esco & ")"

            dtTable = OpenRecordset(sql)

            If dtTable.Rows.Count > 0 Then
                TipoEsercizio = IIf(NTSCInt(dtTable.Rows(0).Item("tb_escomp")) = esco, "C", "P").ToString
                Exit Function
            End If

            TipoEsercizio = "A"
            Exit Function

        Catch ex As Exception
            GestErr(ex, Me)
            TipoEsercizio = "A"
        Finally
            dtTable.Clear()
            dtTable.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' drEscomp is set only when exactly one fiscal year contains the date; zero or several leave
    ''' it Nothing while the function still returns True.
    ''' </summary>
    Public Overridable Function GetDatiEscompByData(ByVal strDitta As String, ByVal strData As String, ByRef drEscomp As DataRow) As Boolean
        Dim sql As String = ""
        Dim dtTable As New DataTable

        Try
            drEscomp = Nothing
            sql = "SELECT * FROM tabesco" & _
                  " WHERE codditt = " & CStrSQL(strDitta) & "  AND tb_dtineser <= " & CDataSQL(strData) & "  AND tb_dtfieser >= " & CDataSQL(strData)
            dtTable = OpenRecordset(sql)

            If dtTable.Rows.Count = 1 Then
                drEscomp = dtTable.Rows(0)
            End If

            GetDatiEscompByData = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Same classification as TipoEsercizio, starting from a year code. The first query only
    ''' confirms that the code exists in tabesco for the company before tabanaz is checked.
    ''' </summary>
    Public Overridable Function TipoEsercizioByAnno(ByVal strDitta As String, ByVal intEscomp As Integer) As String
        Dim esco As Integer = 0
        Dim sql As String = ""
        Dim dtTable As New DataTable

        Try
            TipoEsercizioByAnno = "A"

            sql = "SELECT tb_codesco FROM tabesco" & _
                " WHERE codditt = " & CStrSQL(strDitta) & " AND tb_codesco=" & intEscomp

            dtTable = OpenRecordset(sql)

            If dtTable.Rows.Count = 0 Then
                TipoEsercizioByAnno = "A"
                Exit Function
            End If

            esco = NTSCInt(dtTable.Rows(0).Item("tb_codesco"))

            dtTable.Clear()
            dtTable.Dispose()

            sql = "SELECT tb_escomp, tb_escompp FROM tabanaz" & _
                " WHERE codditt = " & CStrSQL(strDitta) & " AND (tb_escomp = " & esco & " OR tb_escompp = " & esco & ")"

            dtTable = OpenRecordset(sql)

            If dtTable.Rows.Count > 0 Then
                TipoEsercizioByAnno = IIf(NTSCInt(dtTable.Rows(0).Item("tb_escomp")) = esco, "C", "P").ToString
                Exit Function
            End If

            TipoEsercizioByAnno = "A"
            Exit Function

        Catch ex As Exception
            GestErr(ex, Me)
            TipoEsercizioByAnno = "A"
        Finally
            dtTable.Clear()
            dtTable.Dispose()
        End Try
    End Function
#End Region

#Region "Import FE in PCS"
    ''' <summary>
    ''' Reads the rows of table function fnc_LANBERIA_FE_Passive_CHECK for the company. A row with
    ''' hh_ret -1 makes the result False, a row with hh_bloccante -1 sets bloccaEsecuzione, and
    ''' every hh_errore is appended with a newline. No rows returns True with an empty message, and
    ''' an exception goes to GestErr with a False result.
    ''' </summary>
    Public Overridable Function VerificaFEPassive(ByRef bloccaEsecuzione As Boolean, ByRef codditt As String, ByRef errMsg As String) As Boolean
        Dim sSQL As String = ""
        Dim dtRis As DataTable = Nothing
        Dim retVal As Boolean = True

        bloccaEsecuzione = False
        errMsg = ""

        Try
            sSQL = "SELECT * FROM [dbo].[fnc_LANBERIA_FE_Passive_CHECK] (" & CStrSQL(codditt) & ") "
            dtRis = OpenRecordset(sSQL)

            If Not dtRis Is Nothing AndAlso dtRis.Rows.Count > 0 Then
                For Each dr As DataRow In dtRis.Rows
                    If NTSCInt(dr.Item("hh_ret")) = -1 Then retVal = False
                    If NTSCInt(dr.Item("hh_bloccante")) = -1 Then bloccaEsecuzione = True

                    errMsg = errMsg & NTSCStr(dr.Item("hh_errore")) & Environment.NewLine
                Next
            End If

            Return retVal
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Copies the protocol number and prefix from the purchase VAT entries (pn_tregiva 'A') of the
    ''' invoice's registration into both the table and the passed DataRow, so a grid shows them
    ''' without a reload. With several distinct values the first one is used. With none, Errore
    ''' describes the registration and the function exits with False.
    ''' </summary>
    Public Overridable Function FEPassiva_AggiornaProtocolloPassivo(ByRef dr As DataRow, ByRef Errore As String) As Boolean
        Dim nomefat As String = NTSCStr(dr.Item("ie_nome_fattura"))
        Dim id_sdi As String = NTSCStr(dr.Item("ie_id_sdi"))
        Dim pndatreg As Date = NTSCDate(dr.Item("ie_datreg"))
        Dim pnnumreg As Integer = NTSCInt(dr.Item("ie_numreg"))
        Dim codditt As String = NTSCStr(dr.Item("codditt"))
        Dim stsql As String = ""

        Dim ds As New DataTable
        Try
            'Verifico che il Record sia presente
            stsql = "Select DISTINCT pn_alfpro,pn_numpro FROM prinot" & _
                " WHERE  pn_tregiva='A'and codditt=" & CStrSQL(codditt) & " And pn_datreg=" & CDataSQL(pndatreg) & " And pn_numreg=" & pnnumreg
            ds = OpenRecordset(stsql)
            If Not ds Is Nothing And ds.Rows.Count > 0 Then
                stsql = "UPDATE LANBERIA_FEPA_Fatture" & _
                    " SET   [ie_numpro] = " & CStrSQL(ds.Rows(0).Item("pn_numpro")) & _
                    " , [ie_alfpro] =  " & CStrSQL(ds.Rows(0).Item("pn_alfpro")) & _
                    " WHERE ie_nome_fattura = " & CStrSQL(nomefat) & " and ie_id_sdi = " & CStrSQL(id_sdi) & " and codditt=" & CStrSQL(codditt)

                Execute(stsql)
                dr.Item("ie_numpro") = ds.Rows(0).Item("pn_numpro")
                dr.Item("ie_alfpro") = ds.Rows(0).Item("pn_alfpro")
                Return True
            Else
                Errore = "Fattura: " & nomefat & " prima nota non trovata. Data Reg: '" & pndatreg.ToString & "' Num:" & pnnumreg.ToString
                Exit Function
            End If
        Catch ex As Exception
            Errore = "Fattura: " & nomefat & "' " & ex.ToString
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Compares the base name of each stored invoice with nomeFattura, case-sensitively. The base
    ''' name ends before the first '.' found at or after the last '_' (or anywhere, when there is no
    ''' '_'), and SUBSTRING from position 0 returns one character fewer than its length. For
    ''' "AA_B12.xml.p7m" the last '_' is at 3, the '.' at 7, so the base is "AA_B12". Invoices are
    ''' searched within the company, batches across all companies.
    ''' </summary>
    Public Overridable Function VerificaGiaImportataProvider(ByVal codditt As String, ByVal nomeFattura As String, ByRef bImportata As Boolean, ByRef strWarning As String, ByRef strError As String) As Boolean

        Dim strSQL As String = ""
        Dim dt As DataTable = Nothing

        strWarning = ""
        strError = ""

        Try
            bImportata = False

            'verifica se fattura già importata
            strSQL = "SELECT    TOP 1 ie_id_doc_provider,ie_nome_fattura,ie_Id_DatiGenerali, ie_prog 
FROM 
   LANBERIA_FEPA_Fatture 
WHERE 
   codditt=" & CStrSQL(codditt) & "   and 
   substring(
       ie_nome_fattura
       ,0
       ,case 
           when 
               charindex('.',ie_nome_fattura,
               case when charindex('_',reverse(ie_nome_fattura)) > 0 then len(ie_nome_fattura) - charindex('_',reverse(ie_nome_fattura)) + 1 else 0 end)>0 
           then 
               charindex('.',ie_nome_fattura,
               case when charindex('_',reverse(ie_nome_fattura)) > 0 then len(ie_nome_fattura) - charindex('_',reverse(ie_nome_fattura)) + 1 else 0 end) 
           else
               len(ie_nome_fattura)+1 
       end
   ) 
 = " & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS"

            dt = OpenRecordset(strSQL)

            If dt.Rows.Count > 0 Then
                bImportata = True
                strWarning &= ControlChars.NewLine & "Fattura [" & dt.Rows(0).Item(1).ToString() & "] con IdDocEasy=" & NTSCInt(dt.Rows(0).Item(0)).ToString() & " già importata con IdDocEasy=" & NTSCInt(dt.Rows(0).Item(0)).ToString() & " e Prog=" & NTSCInt(dt.Rows(0).Item(3)).ToString()
                Return True
            End If

            'verifica se nome fattura è un lotto
            strSQL = "SELECT    TOP 1 lo_id_doc_provider,lo_nome_fattura 
FROM 
   LANBERIA_FEPA_Lotti 
WHERE 
   substring(
       lo_nome_fattura
       ,0
       ,case 
           when 
               charindex('.',lo_nome_fattura,
               case when charindex('_',reverse(lo_nome_fattura)) > 0 then len(lo_nome_fattura) - charindex('_',reverse(lo_nome_fattura)) + 1 else 0 end)>0 
           then 
               charindex('.',lo_nome_fattura,
               case when charindex('_',reverse(lo_nome_fattura)) > 0 then len(lo_nome_fattura) - charindex('_',reverse(lo_nome_fattura)) + 1 else 0 end) 
           else
               len(lo_nome_fattura)+1 
       end
   ) 
 = " & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS"

            dt = OpenRecordset(strSQL)

            If dt.Rows.Count > 0 Then
                bImportata = True
                strWarning &= ControlChars.NewLine & "Lotto [" & dt.Rows(0).Item(1).ToString() & "] con IdDocEasy=" & NTSCInt(dt.Rows(0).Item(0)).ToString() & " già importato "
                Return True
            End If

            Return True
        Catch ex As Exception
            strError = ex.ToString()
            Return False
        Finally
            dt = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Matches the exact stored name within the company together with the provider's document id,
    ''' converted with NTSCInt before comparison.
    ''' </summary>
    Public Overridable Function VerificaGiaImportataDocNelLottoProvider(ByVal codditt As String, ByVal nomeFattura As String, ByVal iddocprovider As String, ByRef bImportata As Boolean, ByRef strMsg As String) As Boolean

        Dim strSQL As String = ""
        Dim dt As DataTable = Nothing

        Try
            bImportata = False

            'verifica se fattura già importata
            strSQL = "SELECT COUNT(1) FROM LANBERIA_FEPA_Fatture" & _
                    " WHERE codditt=" & CStrSQL(codditt) & " AND ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS  AND ie_id_doc_provider=" & NTSCInt(iddocprovider)

            dt = OpenRecordset(strSQL)

            If NTSCInt(dt.Rows(0).Item(0)) > 0 Then
                bImportata = True
                strMsg = "Fattura già importata"
                Return True
            End If
            Return True
        Catch ex As Exception
            strMsg = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Two lookups with the same base-name rule as VerificaGiaImportataProvider. More than one
    ''' match in either returns False with an empty strMsg, signalling ambiguity rather than an
    ''' error.
    ''' </summary>
    Public Overridable Function VerificaGiaImportataWithXmlExt(ByVal codditt As String, ByVal nomeFattura_WithoutExt As String, ByVal strExtToSearch As String, ByRef drFattFound_WithoutExt As DataRow, ByRef drFattFound_WithXmlExt As DataRow, ByRef strMsg As String) As Boolean

        Dim strSQL As String = ""
        Dim dt As DataTable = Nothing

        Try
            drFattFound_WithoutExt = Nothing
            drFattFound_WithXmlExt = Nothing

            'verifica se fattura già importata
            strSQL = "SELECT    ie_nome_fattura,ie_Id_sdi,ie_Id_DatiGenerali 
   ,ie_numreg,ie_datreg 
   ,ie_tiporkDocMag,ie_annoDocMag,ie_serieDocMag,ie_numDocDocMag 
   ,ie_legataMano 
FROM 
   LANBERIA_FEPA_Fatture 
WHERE 
   codditt=" & CStrSQL(codditt) & "   and
   substring(
       ie_nome_fattura
       ,0
       ,case 
           when 
               charindex('.',ie_nome_fattura,
               case when charindex('_',reverse(ie_nome_fattura)) > 0 then len(ie_nome_fattura) - charindex('_',reverse(ie_nome_fattura)) + 1 else 0 end)>0 
           then 
               --charindex('.',ie_nome_fattura,
               --case when charindex('_',reverse(ie_nome_fattura)) > 0 then len(ie_nome_fattura) - charindex('_',reverse(ie_nome_fattura)) + 1 else 0 end) 
               0 
           else
               len(ie_nome_fattura)+1 
       end
   ) 
   = " & CStrSQL(nomeFattura_WithoutExt) & " COLLATE SQL_Latin1_General_CP1_CS_AS "

            dt = OpenRecordset(strSQL)

            If dt.Rows.Count > 1 Then
                strMsg = ""
                Return False
            ElseIf dt.Rows.Count = 1 Then
                drFattFound_WithoutExt = dt.Rows(0)
            End If


            ' The second lookup also requires the text from the '.' onward, up to 10 characters,
            ' to equal strExtToSearch. With ".xml", the name "AA_B12.xml" matches, while
            ' "AA_B12.xml.p7m" does not, since its tail is ".xml.p7m".
            strSQL = "SELECT    ie_nome_fattura,ie_Id_sdi,ie_Id_DatiGenerali 
   ,ie_numreg,ie_datreg 
   ,ie_tiporkDocMag,ie_annoDocMag,ie_serieDocMag,ie_numDocDocMag 
   ,ie_legataMano 
FROM 
   LANBERIA_FEPA_Fatture 
WHERE 
   codditt=" & CStrSQL(codditt) & "   and
   substring(
       ie_nome_fattura
       ,0
       ,case 
           when 
               charindex('.',ie_nome_fattura,
               case when charindex('_',reverse(ie_nome_fattura)) > 0 then len(ie_nome_fattura) - charindex('_',reverse(ie_nome_fattura)) + 1 else 0 end)>0 
           then 
               charindex('.',ie_nome_fattura,
               case when charindex('_',reverse(ie_nome_fattura)) > 0 then len(ie_nome_fattura) - charindex('_',reverse(ie_nome_fattura)) + 1 else 0 end) 
           else
               len(ie_nome_fattura)+1 
       end
   ) 
   = " & CStrSQL(nomeFattura_WithoutExt) & " COLLATE SQL_Latin1_General_CP1_CS_AS 
   and
   substring(
       ie_nome_fattura
       ,case 
           when 
               charindex('.',ie_nome_fattura,
               case when charindex('_',reverse(ie_nome_fattura)) > 0 then len(ie_nome_fattura) - charindex('_',reverse(ie_nome_fattura)) + 1 else 0 end)>0 
           then 
               charindex('.',ie_nome_fattura,
               case when charindex('_',reverse(ie_nome_fattura)) > 0 then len(ie_nome_fattura) - charindex('_',reverse(ie_nome_fattura)) + 1 else 0 end) 
           else
               len(ie_nome_fattura)+1 
       end
       ,10
   ) 
    = " & CStrSQL(strExtToSearch) & " "
            dt = OpenRecordset(strSQL)


            If dt.Rows.Count > 1 Then
                strMsg = ""
                Return False
            ElseIf dt.Rows.Count = 1 Then
                drFattFound_WithXmlExt = dt.Rows(0)
            End If

            Return True
        Catch ex As Exception
            strMsg = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Renames only the invoice row. Notification rows keep the old name in fnp_nome_fattura, and
    ''' this comparison uses the column's own collation instead of the case-sensitive one used
    ''' elsewhere.
    ''' </summary>
    Public Overridable Function UpdateXmlName(ByVal codditt As String, ByVal nomeFattura_Old As String, ByVal IdSdi As String,
                                  ByVal nomeFattura_New As String, ByRef strMsg As String) As Boolean

        Dim strsql As String = ""
        Try


            strsql = "update [LANBERIA_FEPA_Fatture] " &
                "set [ie_nome_fattura]=" & CStrSQL(nomeFattura_New) & " " &
                "where " &
                "  [codditt]=" & CStrSQL(codditt) & "" &
                "  and [ie_nome_fattura]=" & CStrSQL(nomeFattura_Old) & "" &
                "  and [ie_id_sdi]=" & CStrSQL(IdSdi) & "" &
                "" & ""

            Execute(strsql)

            Return True
        Catch ex As Exception
            strMsg = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Same as AnnullaImportLotto except that notifications are not deleted: the invoices of the
    ''' company and the batch row with that idSdi are removed in one transaction.
    ''' </summary>
    Public Overridable Function AnnullaImportLottoProvider(ByVal codditt As String, ByVal idSdi As String, ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""
        Dim dbConn As DbConnection = Nothing

        Try
            dbConn = ApriDB()
            ApriTrans(dbConn)

            strSQL = "DELETE LANBERIA_FEPA_Fatture WHERE ie_id_sdi=" & CStrSQL(idSdi) & " AND codditt=" & CStrSQL(codditt)
            Execute(strSQL, , dbConn)

            strSQL = "DELETE LANBERIA_FEPA_Lotti WHERE lo_idSdi=" & CStrSQL(idSdi)
            Execute(strSQL, , dbConn)

            ChiudiTrans()

            AnnullaImportLottoProvider = True
        Catch ex As Exception
            If IsInTrans() Then AnnullaTrans()

            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Deletes every invoice row with that exact name, case-sensitively, in any company and with
    ''' any idSdi.
    ''' </summary>
    Public Overridable Function CancellazioneFatturaProvider(ByVal nomeFattura As String, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""
        Dim dbConn As DbConnection = Nothing

        Try
            dbConn = ApriDB()
            ApriTrans(dbConn)

            strSQL = "DELETE LANBERIA_FEPA_Fatture WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS "
            Execute(strSQL, , dbConn)

            ChiudiTrans()
            CancellazioneFatturaProvider = True

        Catch ex As Exception
            If IsInTrans() Then AnnullaTrans()
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Hands out the next locally generated negative id, one below the lowest negative id in the
    ''' company's invoices and in all batches: existing -1 and -2 give -3, and with none the query
    ''' returns -1.
    ''' </summary>
    Public Overridable Function LeggiNuovoIdSdi(ByVal codditt As String, ByRef IdSdi As String) As Boolean
        Dim strsql As String = ""
        Dim ds As DataTable = Nothing
        Try
            strsql = "SELECT CASE 
		WHEN COUNT(T.id_sdi) = 0 
			THEN - 1 
		ELSE (min(cast(T.id_sdi as bigint)) - 1) 
		END AS id_sdi FROM ( 
	SELECT cast(ie_id_sdi as bigint) AS id_sdi 
	FROM LANBERIA_FEPA_Fatture 
	WHERE cast(ie_id_sdi as bigint) < 0 
	    AND codditt = " & CStrSQL(codditt) & "
	UNION ALL 
	SELECT cast(lo_idSdi as bigint) AS id_sdi 
	FROM LANBERIA_FEPA_Lotti 
	WHERE cast(lo_idSdi as bigint) < 0 
	) T "

            ds = OpenRecordset(strsql)
            If ds.Rows.Count > 0 Then
                IdSdi = NTSCStr(ds.Rows(0).Item("id_sdi"))
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Updates an existing parameter row only; a missing codditt/hh_codice pair changes nothing and
    ''' still returns True.
    ''' </summary>
    Public Overridable Function SetParamFE(ByVal strDitta As String, ByVal strCodice As String, ByRef strValore As String) As Boolean
        Dim strSQL As String = ""

        Try


            strSQL = "UPDATE LANBERIA_FE_Parametri SET " &
                        " hh_valore=" & CStrSQL(strValore) &
                        " WHERE codditt=" & CStrSQL(strDitta) & " and hh_codice=" & CStrSQL(strCodice)

            Execute(strSQL)

            SetParamFE = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function
    ''' <summary>
    ''' All three outputs are cleared first. With no parameter row, Rows(0) throws and the empty
    ''' Catch returns False with the outputs left empty.
    ''' </summary>
    Public Overridable Function GetParamFE(ByVal strDitta As String, ByVal intAnno As Integer, ByVal strCodice As String, ByRef strValore As String, ByRef strDescrizione As String, ByRef strGruppo As String) As Boolean
        Dim strsql As String = ""
        Dim ds As DataTable = Nothing
        Try
            strValore = ""
            strDescrizione = ""
            strGruppo = ""

            strsql = "select * from [LANBERIA_FE_Parametri] where codditt=" & CStrSQL(strDitta) & " and hh_codice=" & CStrSQL(strCodice)

            ds = OpenRecordset(strsql)

            strValore = ds.Rows(0).Item("hh_valore").ToString
            strDescrizione = ds.Rows(0).Item("hh_descrizione").ToString
            strGruppo = ds.Rows(0).Item("hh_gruppo").ToString

            GetParamFE = True
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Returns the current highest provider document id of the company for that provider, not the
    ''' next free one; the caller must add to it.
    ''' </summary>
    Public Overridable Function LeggiNuovoIdDocProvider(ByVal codditt As String, ByVal idProvider As String, ByRef IdDocProvider As Integer) As Boolean
        Dim strsql As String = ""
        Dim ds As DataTable = Nothing
        Try
            strsql = "SELECT max(isnull(cast(ie_id_doc_provider as int),0)) as IdDocProvider FROM [dbo].[LANBERIA_FEPA_Fatture]" &
            " WHERE codditt = " & CStrSQL(codditt) & " AND ie_id_provider = " & CStrSQL(idProvider)

            ds = OpenRecordset(strsql)
            If ds.Rows.Count > 0 Then
                IdDocProvider = NTSCInt(ds.Rows(0).Item("IdDocProvider"))
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Same outcome queue as GetFatturePerInviareEsito, limited to one company and one provider.
    ''' The provider column and document id are returned as well.
    ''' </summary>
    Public Overridable Function GetFatturePerInviareEsitoProvider(ByVal codditt As String, ByVal idProvider As String,
                                                                  ByRef dtFatture As DataTable, ByRef msgErrore As String) As Boolean
        Dim strSQL As String = ""
        Try

            'qui serve filtrare ie_id_provider, altrimenti finiscono in lista anche le fatture di cui siamo noi il Provider
            strSQL = "SELECT ie_nome_fattura AS nomeFattura, " & _
                    " ie_lotto_numFatt AS numFattLotto, " & _
                    " ie_lotto_annoFatt AS annoFattLotto, " & _
                    " ie_lotto_posizFatt As posizFattLotto, " & _
                    " ie_id_sdi AS idSdi, " & _
                    " ie_numDoc AS numDoc, " & _
                    " ie_dataDoc AS dataDoc, " & _
                    " ie_stato AS stato, " & _
                    " ie_motivo_rif AS motiviRifiuto, " & _
                    " ie_file_name AS NomeCompleto, " & _
                    " ie_id_provider As idProvider, " & _
                    " ie_id_doc_provider AS idDocProvider" & _
                    " FROM LANBERIA_FEPA_Fatture" & _
                    " WHERE ie_accettatoDaSdi = 'N' " & _
                    " AND ie_notificaInviata = 'N' AND ie_stato<>'N' " & _
                    "AND codditt = " & CStrSQL(codditt) & " AND ie_id_provider = " & CStrSQL(idProvider)

            dtFatture = OpenRecordset(strSQL)

            GetFatturePerInviareEsitoProvider = True
        Catch ex As Exception
            msgErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Reads the batch by case-sensitive name on the caller's connection; an empty result returns
    ''' False with a "not found" message.
    ''' </summary>
    Public Overridable Function GetDatiLottoProvider(ByRef dbConn As DbConnection, ByVal nomeFattura As String, ByRef dtLotto As DataTable, ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT lo_nome_fattura, lo_idSdi, lo_versTracciato, lo_file_name, lo_accettatoDaSdi, lo_id_provider, lo_id_doc_provider" & _
                    " FROM LANBERIA_FEPA_Lotti" & _
                    " WHERE lo_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS "
            dtLotto = OpenRecordset(strSQL, , dbConn)

            If dtLotto.Rows.Count = 0 Then
                strErrore = "Lotto con nome fattura: " & nomeFattura & " non trovato"
                Return False
            End If

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function


    ''' <summary>
    ''' Marks as sent every invoice with that exact name, in any company; unlike the PEC version, no
    ''' message ids are stored.
    ''' </summary>
    Public Overridable Function SettaNotificaFatturaPassivaInviataProvider(ByVal nomeFattura As String, ByRef msgErrore As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "UPDATE LANBERIA_FEPA_Fatture SET ie_notificaInviata='S'" &
            " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS "
            Execute(strSQL)

            SettaNotificaFatturaPassivaInviataProvider = True
        Catch ex As Exception
            msgErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Sets the provider document id on the invoice at one position of a batch, matched by name,
    ''' provider, company and ie_lotto_posizFatt. A parameterized SqlCommand joined to traDb runs
    ''' inside its own transaction.
    ''' </summary>
    Public Overridable Function AggiornaRigaLottoFatturaElettrImportataProvider(ByVal codditt As String, ByVal nomeFattura As String, ByVal idprovider As String, ByVal iddocprovider As String, ByVal posizFatt_perLotto As Integer, ByRef msgErrore As String) As Boolean
        Dim dbConn As DbConnection = Nothing

        Try
            dbConn = ApriDB()
            ApriTrans(dbConn)

            Dim command As New SqlClient.SqlCommand(" UPDATE LANBERIA_FEPA_Fatture  " & _
                                "   SET ie_id_doc_provider=@ie_id_doc_provider " & _
                                " WHERE ie_nome_fattura = @ie_nome_fattura COLLATE SQL_Latin1_General_CP1_CS_AS   " & _
                                "  And ie_id_provider=@ie_id_provider   " & _
                                "  And codditt=@codditt   " & _
                                "  And ie_lotto_posizFatt=@ie_lotto_posizFatt", dbConn)

            command.Transaction = traDb
            command.Parameters.Add("@ie_id_doc_provider", SqlDbType.Int).Value = NTSCInt(iddocprovider)
            command.Parameters.Add("@ie_id_provider", SqlDbType.VarChar).Value = idprovider
            command.Parameters.Add("@ie_nome_fattura", SqlDbType.VarChar).Value = nomeFattura
            command.Parameters.Add("@ie_lotto_posizFatt", SqlDbType.SmallInt).Value = posizFatt_perLotto
            command.Parameters.Add("@codditt", SqlDbType.VarChar).Value = codditt
            command.ExecuteNonQuery()

            ChiudiTrans()
            AggiornaRigaLottoFatturaElettrImportataProvider = True

        Catch ex As Exception
            If IsInTrans() Then AnnullaTrans()

            msgErrore = ex.ToString
        End Try
    End Function


    ''' <summary>
    ''' Like GetDatiLottoProvider, but an empty result still returns True, so the caller must check
    ''' dtLotto.Rows.Count.
    ''' </summary>
    Public Overridable Function GetDatiLottoByNomeFatt(ByRef dbConn As DbConnection, ByVal strNomeFattura As String, ByRef dtLotto As DataTable, ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT lo_nome_fattura, lo_idSdi, lo_versTracciato, lo_file_name, lo_accettatoDaSdi, lo_id_provider, lo_id_doc_provider" &
                    " FROM LANBERIA_FEPA_Lotti" &
                    " WHERE lo_nome_fattura=" & CStrSQL(strNomeFattura) & " COLLATE SQL_Latin1_General_CP1_CS_AS "
            dtLotto = OpenRecordset(strSQL, , dbConn)

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Lists the invoices of a batch through ie_nome_lotto_rif, the batch name stored by
    ''' ScriviFatturaElettrImportata, on the caller's connection.
    ''' </summary>
    Public Overridable Function GetFattureLotto(ByRef dbConn As DbConnection, ByVal codditt As String, ByVal strNomeLotto As String, ByRef dtLotto As DataTable, ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT ie_nome_fattura,ie_id_sdi,ie_numDoc,ie_id_provider,ie_legataMano" &
                    " FROM LANBERIA_FEPA_Fatture" &
                    " WHERE codditt = " & CStrSQL(codditt) & " AND ie_nome_lotto_rif=" & CStrSQL(strNomeLotto)
            dtLotto = OpenRecordset(strSQL, , dbConn)

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Proposes the next protocol number for the company and year as the highest stored number plus
    ''' one; 41 gives 42. When no numbered row exists for that year it returns 1.
    ''' </summary>
    Public Overridable Function LeggiNuovoIdProtocollo(ByVal codditt As String, ByVal anno As Integer, ByRef progressivo As Integer) As Boolean

        Dim strsql As String = ""
        Dim ds As DataTable = Nothing
        Try
            strsql = "SELECT ie_anno_protocollo, max(ie_progr_protocollo) + 1 AS ie_progr_protocollo " & _
                    "FROM LANBERIA_FEPA_Fatture " & _
                    "WHERE  " & _
                        "isnull(ie_anno_protocollo,0) <> 0 AND isnull(ie_progr_protocollo,0) <> 0 " & _
                        "AND codditt = " & CStrSQL(codditt) & "" & _
                        "AND ie_anno_protocollo = " & anno & "" &
                    "GROUP BY ie_anno_protocollo "

            ds = OpenRecordset(strsql)

            If ds.Rows.Count > 0 Then
                progressivo = NTSCInt(ds.Rows(0).Item("ie_progr_protocollo"))
            Else
                progressivo = 1
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Function

    Public Overridable Function GetNumDdtAssociatiaFattura(ByRef dbConn As DbConnection, ByVal strNomeFattura As String, ByVal strIsDsi As String, ByRef intNumDdtCollegati As Integer, ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""

        Try
            strSQL = "SELECT COUNT(DDT.ID_DatiGenerali) " & vbCrLf &
                    "FROM LANBERIA_FEPA_Fatture FEPA " & vbCrLf &
                    "LEFT JOIN FROM LANBERIA_FE_DatiDDT DDT " & vbCrLf &
                    "ON FEPA.ie_Id_DatiGenerali = DDT.ID_DatiGenerali " & vbCrLf &
                    "WHERE " & vbCrLf &
                    "  FEPA.ie_nome_fattura = '" & CStrSQL(strNomeFattura) & "' " & vbCrLf &
                    "  AND FEPA.ie_id_sdi = '" & CStrSQL(strIsDsi) & "'"


            Return True

        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function
#End Region

End Class
#End If

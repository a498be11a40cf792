' Collects outgoing documents that still need an electronic invoice, in one method that builds SQL
' fragments as strings and reuses them across many statements. Each check query selects the
' documents that pass the shared filter strWhere but fail one fragment, and logs them under a
' code. The final insert then joins every fragment at once, so a fragment changed in one place
' must change in both. When an accounting module is active, accounting entries get their own
' checks and their own insert. All inserts and log entries run in one transaction on oConn and are
' committed by ChiudiTrans or rolled back together.
Partial Public Class CLDQQCOFE
    Inherits CLD__BASE

    ''' <summary>
    ''' Fills LANBERIA_FE_Ricerca with the warehouse documents and accounting entries in the given
    ''' ranges that pass every check, under a new instid. Each failing document is logged with a
    ''' code and reason. Warehouse ranges use daNumero/aNumero and daData/aData; accounting entries
    ''' use regDaNumero/regANumero and regDaData/regAData. Both share the series and account ranges.
    ''' ds receives the search and discard tables. Returns True on success and False after an error
    ''' has been reported.
    ''' </summary>
    Public Overridable Function RicercaFattureDaInserire(ByVal moduloCogeAttivo As Boolean,
                                                         ByVal codditt As String, ByVal anno As Integer, ByVal tipoDoc As String,
                                                         ByVal daSerie As String, ByVal aSerie As String,
                                                         ByVal daNumero As Integer, ByVal aNumero As Integer,
                                                         ByVal daConto As Integer, ByVal aConto As Integer,
                                                         ByVal daData As Date, ByVal aData As Date, ByVal regDaNumero As Integer, ByVal regANumero As Integer, ByVal regDaData As Date, ByVal regAData As Date,
                                                         ByVal bFatturaSemplificata As Boolean, ByVal filtroFattSemplificata As String,
                                                         ByRef ds As DataSet, ByRef strLog As String, ByRef instid As Integer) As Boolean

        ' Most condition fragments below begin with their own AND, or are empty or a single space,
        ' so they can be appended after strWhere in any order. strWherePart and
        ' strPartResoChiusura are the exceptions and get their connective where they are used.
        Dim strSqlIns As String = ""
        Dim strSelTestate As String = ""
        Dim strSelDatiGenerali As String = ""
        Dim strCondCoge As String = ""
        Dim strOtherInfoFE As String = ""
        Dim strWhere As String = ""
        Dim strCondAnagrafica As String = ""
        Dim strEscluso As String = ""
        Dim strStornoResiduo As String = ""
        Dim strEsclusoDifferimentoPagamento As String = ""
        Dim strPartAutoFatture As String = ""
        Dim strPartEsclusione As String = ""
        Dim strPartResoChiusura As String = ""
        Dim strPartExtSocieta As String = ""
        ' These three filters are appended one at a time to strSqlPrimaNota for the P001, P002 and
        ' P003 checks; none of them is ever added to the accounting-entry insert.
        Dim strFiltroExt As String = ""
        Dim strFiltroNumeratore As String = ""
        Dim strFiltroDataRicezione As String = ""
        Dim strContoSede As String = ""
        Dim strQ As String = ""
        Dim strQRiga As String = ""
        Dim dtNatura As DataTable = Nothing

        Dim oConn As Common.DbConnection = Nothing
        Dim strSql As String = ""
        Dim strSqlRicerca As String = ""
        Dim motivazione As String = ""
        ' Holds, for one document at a time in the E005 loop, the distinct zero-rate VAT codes
        ' that have no nature mapping; it is rebuilt and disposed for each document.
        Dim dttCodiciIva As DataTable

        Dim strReturn As String = ""
        Dim strIn As String = ""
        Dim strIn2 As String = ""
        Dim strReturnError As String = ""
        ' Reused for every check query. Each assignment replaces the previous result, and only the
        ' rows of the current check are passed to the logging method.
        Dim dtFatt As DataTable = Nothing

        ' Stays True unless the DataMagazzinoNumMagPn parameter reads N. It decides whether the
        ' two date tests against dtInizioNumMagpn use the document date or the server's current
        ' date.
        Dim gestioneNumeratorePN As Boolean = True

        ' Every failure below, including the explicit throws after a logging error, lands in the
        ' Catch, which reports through GestErr; the function then returns its default value False.
        Try

            strSql = "SELECT top (1) [rel_maior]  FROM [release] "
            dtNatura = OpenRecordset(strSql, CLE__APP.DBTIPO.DBGEN, Nothing)
            Dim rel As Integer = CLN__STD.NTSCInt(dtNatura.Rows(0).Item(0))

            Dim dtInizioEstero As DateTime
            ' GetParamFE fills strReturn with the company's value for the named FE parameter and
            ' returns False when there is none; each date parameter read here then falls back to a
            ' fixed default. strReturn, strIn and strIn2 are shared by every read, so a value must
            ' be used before the next call overwrites it.
            If GetParamFE(codditt, 0, "inizioFEEstero", strReturn, strIn, strIn2) = True Then
                dtInizioEstero = CLN__STD.NTSCDate(strReturn)
            Else
                dtInizioEstero = CLN__STD.NTSCDate("01/01/2019")
            End If
            ' Only the value N switches numerator management off; a missing parameter or any other
            ' value leaves gestioneNumeratorePN True.
            If GetParamFE(codditt, 0, "DataMagazzinoNumMagPn", strReturn, strIn, strIn2) = True Then
                If strReturn = "N" Then
                    gestioneNumeratorePN = False
                End If
            End If

            '------
            '------ se la richiesta è di scaricare tutte le fatture SA  da una certa data, deve prevalere e va spostato il parametro amministrativo
            Dim dtInizioNumMagpn As DateTime
            ' dtInizioNumMagpn is used twice. strRicercaDatiGen, which is handed only to
            ' ApriScarti, keeps documents on or after it. strCondCoge lets TD16–TD19 documents
            ' dated before it through without an accounting registration.
            If GetParamFE(codditt, 0, "InizioNumMagPn", strReturn, strIn, strIn2) = True Then
                dtInizioNumMagpn = CLN__STD.NTSCDate(strReturn)
            Else
                dtInizioNumMagpn = CLN__STD.NTSCDate("01/01/2022")
            End If
            '------

            Dim dtInizioPA As DateTime = Nothing
            ' The PA and PR start dates feed the strWhere test on EXT.hh_tipo. Type A documents
            ' need a date on or after dtInizioPA; type P documents to a destination other than
            ' XXXXXXX need a date on or after dtInizioPR.
            If GetParamFE(codditt, 0, "inizioFEPA", strReturn, strIn, strIn2) = True Then
                dtInizioPA = CLN__STD.NTSCDate(strReturn)
            Else
                dtInizioPA = CLN__STD.NTSCDate("06/06/2014")
            End If
            Dim dtInizioPR As DateTime = Nothing
            If GetParamFE(codditt, 0, "inizioFEPR", strReturn, strIn, strIn2) = True Then
                dtInizioPR = CLN__STD.NTSCDate(strReturn)
            Else
                dtInizioPR = CLN__STD.NTSCDate("01/01/2019")
            End If

            Dim contoClienteDitta As Integer = 0
            ' contoClienteDitta stays 0 when the parameter is missing. The accounting-entry
            ' queries embed it as a literal in the AC join and in the pn_conto test, so with 0
            ' they match only an account numbered 0.
            If GetParamFE(codditt, 0, "ContoClienteDitta", strReturn, strIn, strIn2) = True Then
                contoClienteDitta = CLN__STD.NTSCInt(strReturn)
            End If

            '==================================================================================================
            '== 08/09/2022
            '== Introduce la data di attivazione della TD24-25
            '==================================================================================================
            Dim dtInizioTDPN As DateTime = Nothing
            ' dtInizioTDPN is the lower bound on pn_datreg in both accounting-entry queries. It is
            ' applied on top of the regDaData–regAData range, so the stricter of the two bounds
            ' wins.
            If GetParamFE(codditt, 0, "inizioTDPN", strReturn, strIn, strIn2) = True Then
                dtInizioTDPN = CLN__STD.NTSCDate(strReturn)
            Else
                dtInizioTDPN = CLN__STD.NTSCDate("01/01/2022")
            End If
            '==================================================================================================

            oConn = ApriDB(CLE__APP.DBTIPO.BD)
            ' ApriTrans comes before the instid read because the TABLOCKX, HOLDLOCK hint keeps its
            ' lock only until the transaction ends, here at ChiudiTrans or a rollback. Every
            ' insert and every discard entry of this call belongs to this same transaction.
            ApriTrans(oConn)

            ' The discard table is part of the maximum so that an id which produced only discards,
            ' and no search rows, is not handed out again by a later call.
            strSql = "SELECT IsNull(MAX(tm_instid),0) FROM (SELECT tm_instid FROM LANBERIA_FE_Ricerca WITH (TABLOCKX, HOLDLOCK) UNION ALL SELECT ic_instid FROM LANBERIA_FE_CheckImport) AS I "
            dtNatura = OpenRecordset(strSql, CLE__APP.DBTIPO.BD, oConn)
            ' One above the highest id in the search and discard tables, so empty tables give 1.
            ' It is read in this transaction under the search table's lock, so a search started
            ' meanwhile waits and takes the next id. It is returned through the ByRef argument and
            ' tags every row inserted and logged by this call.
            instid = CLN__STD.NTSCInt(dtNatura.Rows(0).Item(0))
            instid = instid + 1

            ' strRicercaDatiGen is passed only to ApriScarti; none of the statements built in this
            ' method include it.
            Dim strRicercaDatiGen As String = ""
            Dim strDatiGenAltro As String = ""
            Dim strPartFrom As String = ""
            Dim strWherePart As String = ""

            '-- filtro per data fattura calcolata dal magazzino
            If gestioneNumeratorePN Then
                ' With numerator management on, the fragment reads ' And ( f.tm_datdoc >= start )
                ' '. With it off, the left side is GETDATE(), which is the same for every
                ' document, so either all documents pass or none do, depending only on today's
                ' date.
                strRicercaDatiGen &= " And  ( f.tm_datdoc "
            Else
                strRicercaDatiGen &= " And ( GETDATE() "
            End If
            strRicercaDatiGen &= "         >= " & CLN__STD.CDataSQL(dtInizioNumMagpn) & "   ) "

            ' Column list of the warehouse insert. strSelTestate must yield its values in exactly
            ' this order, 13 columns from tm_instid to hh_TD, so a new column has to be added in
            ' both places.
            strSqlRicerca = "INSERT INTO LANBERIA_FE_Ricerca " & vbCrLf &
                            "   (   tm_instid, codditt, tm_selezionato, " & vbCrLf &
                            "       tm_tipork, tm_anno, tm_serie, tm_numdoc,  " & vbCrLf &
                            "       tm_conto, tm_datdoc, tm_tipobf, tm_tipo, hh_tipoDoc,hh_TD) " & vbCrLf

            ' instid is concatenated as a numeric literal, so every inserted row carries it.
            ' DISTINCT collapses repeated rows when the outer joins produce more than one row with
            ' identical selected values for the same document.
            strSelTestate = " SELECT DISTINCT " & vbCrLf &
                            instid & " , f.codditt, 'S' AS selez, " & vbCrLf &
                            " f.tm_tipork, f.tm_anno,f.tm_serie  ,f.tm_numdoc" & vbCrLf
            ' tm_conto receives the billing account returned by the CONTO apply, not F.tm_conto.
            ' When CONTO yields NULL, the anagra join falls back to tm_contfatt (COGE on and
            ' non-zero) or to tm_conto, but the inserted tm_conto stays NULL; strPartExtSocieta
            ' lets such documents through.
            strSelTestate &= " ,CONTO.hh_conto,f.tm_datdoc " & vbCrLf
            ' tm_tipo prefers EXTA, the row of the company account taken from the
            ' contoClienteDitta parameter, over EXT. hh_tipoDoc is '1' when the bill type matches
            ' the self-billing parameter and '2' when the function reports a self-invoice or
            ' integration; otherwise it is tm_tipork. The first matching WHEN wins, so a
            ' self-billing bill type that is also a self-invoice stays '1'.
            strSelTestate &= " , f.tm_tipobf, isnull(EXTA.hh_tipo,EXT.hh_tipo), " & " " & vbCrLf &
                            " CASE WHEN pafe.hh_codice = 'tipoBollaFatturaSelfBilling' Then '1' " & vbCrLf &
                            "      WHEN  (dbo.fnc_LANBERIA_FE_IsAutofatturaOrIntegrazione(F.codditt, F.tm_tipork, F.tm_anno, F.tm_serie, F.tm_numdoc) = 'S')" &
                                 vbTab & vbTab & vbTab & "then '2'   ELSE f.tm_tipork " & vbCrLf &
                            " End" & vbCrLf &
                            ",tipoDocumento.hh_tipo_documento"
            ' Columns of the rows that every warehouse check hands to the discard logger.
            ' an_codfis and an_pariva are read by the E007 and E008 messages, and hh_errore is
            ' appended for the type check, so these names must not change. tb.* adds every bank
            ' column.
            strSelDatiGenerali =
                " SELECT DISTINCT " & vbCrLf &
                " f.codditt, f.tm_flcont, " & vbCrLf &
                " an.an_conto, an.an_descr1, an.an_pariva, an.an_codfis, an.an_persfg, " & vbCrLf &
                " f.tm_tipork, f.tm_anno," & vbCrLf &
                "f.tm_serie ,f.tm_numdoc ,f.tm_datdoc "
            strSelDatiGenerali &= " , f.tm_conto, f.tm_tipobf,  " & vbCrLf &
                                  " f.tm_totdoc, f.tm_abbuono, f.tm_flcont, tp.hh_descr as xx_tipork," & vbCrLf &
                                  " f.tm_codbanc, f.tm_codpaga, pg.tb_despaga, tb.*"

            ' FROM clause shared by every warehouse query. The left join of a one-row dummy with
            ' CROSS APPLY over TestMagC behaves as a left join, so FC.numdocex is NULL rather than
            ' '' when there is no TestMagC row. pafe matches only when the bill type code equals a
            ' tipoBollaFatturaSelfBilling parameter value. pafe2 takes the contoClienteDitta
            ' parameter, limited to numeric-looking values for the int cast in EXTA. tipoDocumento
            ' is a CROSS APPLY, so a document for which the function returns no row appears in no
            ' check and in no insert.
            strDatiGenAltro = " FROM TestMag as F " & vbCrLf &
                            "   Left join (Select '' AS tm_numdocex) AS dummy " & vbCrLf &
                            "   CROSS APPLY " & vbCrLf &
                            "   (Select codditt, tm_anno, tm_tipork, tm_serie, tm_numdoc, " & vbCrLf &
                            "       isnull(LTrim(tm_numdocex),'') as numdocex FROM TestMagC) AS FC " & vbCrLf &
                            "       on F.codditt = FC.codditt And F.tm_anno = FC.tm_anno And F.tm_tipork = FC.tm_tipork And F.tm_serie = FC.tm_serie " & vbCrLf &
                            "       And F.tm_numdoc = FC.tm_numdoc " & vbCrLf &
                            "   Left Join tabtpbf AS bf ON F.codditt = bf.codditt And F.tm_tipobf = bf.tb_codtpbf " & vbCrLf &
                            "   Left Join LANBERIA_FE_Parametri As pafe " & vbCrLf &
                            "       On pafe.codditt = bf.codditt And pafe.hh_valore= cast(bf.tb_codtpbf as varchar(15)) " & vbCrLf &
                            "       And pafe.hh_codice in ('tipoBollaFatturaSelfBilling') " & vbCrLf &
                            "   Left Join LANBERIA_FE_Parametri As pafe2       " & vbCrLf &
                            "       On pafe2.codditt = bf.codditt        " & vbCrLf &
                            "       And pafe2.hh_codice = 'contoClienteDitta' " & vbCrLf &
                            "       And ISNUMERIC(rtrim(ltrim(pafe2.hh_valore)) + 'e0') = 1" & vbCrLf &
                            "   OUTER APPLY dbo.Fnc_LANBERIA_FE_Conto(F.codditt,F.tm_tipork,F.tm_anno,F.tm_serie ,F.tm_numdoc," & CLN__STD.CStrSQL(IIf(moduloCogeAttivo, "S", "N")) & vbCrLf &
                            " , CASE WHEN (pafe.hh_valore  Is Not null or dbo.fnc_LANBERIA_FE_IsAutofatturaOrIntegrazione(F.codditt, F. tm_tipork, F.tm_anno, F.tm_serie, F.tm_numdoc)='S' )THEN 'S' ELSE 'N' end, 'N') As CONTO " & vbCrLf &
                            vbCrLf &
                            "   /* Caso : [CONTO.hh_conto Is NULL]     ==> [E' prevista la presenza della reg. in PNota] ma la Reg. non esiste" & vbCrLf &
                            "      Caso : [CONTO.hh_conto Is Not NULL] ==> [E' prevista la presenza della reg. in PNota] e la Reg. esiste" & vbCrLf &
                            "                                              oppure" & vbCrLf &
                            "                                              [Non è prevista la presenza della reg. in PNota]" & vbCrLf &
                            "   */" & vbCrLf &
                            vbCrLf &
                            "   -- Leggo da anagra i dati del conto di fatturazione" & vbCrLf &
                            "   Left Join " & vbCrLf &
                            "       (SELECT NULL AS an_coduffpa, NULL as an_emailpec) AS dummycli " & vbCrLf &
                            "       CROSS APPLY " & vbCrLf &
                            "       (select " & vbCrLf &
                            "           codditt,an_conto,an_persfg,an_pariva,an_codfis,an_tpsogiva,an_descr1," & vbCrLf &
                            "           ltrim(rtrim(ISNULL(an_coduffpa,''))) as cod_dest," & vbCrLf &
                            "           Case when an_tpsogiva in ('I','E','R') Then 'S' else 'N' end as sog_estero" & vbCrLf &
                            "        from anagra" & vbCrLf &
                            "       ) an " & vbCrLf &
                            "       On " & vbCrLf &
                            "           F.codditt=an.codditt " & vbCrLf &
                            "           And (" & vbCrLf &
                            "               ( CONTO.hh_conto Is Not NULL And CONTO.hh_conto=an.an_conto) " & vbCrLf &
                            "               Or ( CONTO.hh_conto Is NULL And an_conto = " & vbCrLf &
                            "                   case " & vbCrLf &
                            "                   when (" & CLN__STD.CStrSQL(IIf(moduloCogeAttivo, "1", "0")) & "=" & CLN__STD.CStrSQL("1") & " and tm_contfatt<>0) THEN tm_contfatt " & vbCrLf &
                            "                   else tm_conto " & vbCrLf &
                            "                   end " & vbCrLf &
                            "               )) " & vbCrLf &
                            vbCrLf &
                            "   -- caso : in anagraext è censita la destinazione diversa e <>0 e conto di fatturazione = conto documento" & vbCrLf &
                            vbCrLf &
                            "   Left Join LANBERIA_vw_AnagraExt EXT2 " & vbCrLf &
                            "       On CONTO.codditt = EXT2.codditt " & vbCrLf &
                            "       And (" & vbCrLf &
                            "              ( " & CLN__STD.CStrSQL(IIf(moduloCogeAttivo, "1", "0")) & "=" & CLN__STD.CStrSQL("1") & " And EXT2.hh_conto = an.an_conto  And an.an_conto = f.tm_conto)" & vbCrLf &
                            "           Or ( " & CLN__STD.CStrSQL(IIf(moduloCogeAttivo, "1", "0")) & "=" & CLN__STD.CStrSQL("0") & " And EXT2.hh_conto = f.tm_conto)" & vbCrLf &
                            "       )" & vbCrLf &
                            "       And EXT2.hh_destdiv = f.tm_coddest" & vbCrLf &
                            "       And case when " & CLN__STD.CStrSQL(IIf(moduloCogeAttivo, "1", "0")) & "=" & CLN__STD.CStrSQL("1") & " Then f.tm_coddest else 0 end <> 0" & vbCrLf &
                            "       And EXT2.hh_stato = 'A'  " & vbCrLf &
                            vbCrLf &
                            "   -- caso : se in EXT2 ...." & vbCrLf &
                            vbCrLf &
                            "   LEFT Join LANBERIA_vw_AnagraExt EXT  " & vbCrLf &
                            "       On f.codditt=EXT.codditt  " & vbCrLf &
                            "       And an.an_conto = EXT.hh_conto" & vbCrLf &
                            "       And (" & vbCrLf &
                            "           (EXT2.codditt Is NULL And EXT.hh_destdiv = 0)" & vbCrLf &
                            "           Or (EXT2.codditt Is Not NULL And EXT.hh_destdiv = case when " & CLN__STD.CStrSQL(IIf(moduloCogeAttivo, "1", "0")) & "=" & CLN__STD.CStrSQL("1") & " Then f.tm_coddest else 0 end)" & vbCrLf &
                            "           )" & vbCrLf &
                            "       And EXT.hh_stato = 'A'  " & vbCrLf &
                            "   LEFT Join LANBERIA_vw_AnagraExt EXTA " &
                            "        On f.codditt=EXTA.codditt " &
                            "        AND ( pafe.hh_valore Is Not null OR dbo.fnc_LANBERIA_FE_IsAutofatturaOrIntegrazione(F.codditt, F. tm_tipork, F.tm_anno, F.tm_serie, F.tm_numdoc)='S' )" &
                            "        AND EXTA.hh_conto = cast(pafe2.hh_valore as int) " &
                            "      And EXTA.hh_stato = 'A' " &
                            "   LEFT JOIN LANBERIA_FE_TabTipork AS tp ON F.tm_tipork = tp.hh_tipork and tp.hh_import = 'S'" & vbCrLf &
                            "  LEFT JOIN tabpaga AS pg ON F.tm_codpaga= pg.tb_codpaga " & vbCrLf &
                            "  LEFT JOIN tabbanc AS tb ON F.codditt = tb.codditt AND F.tm_codbanc = tb.tb_codbanc  " &
                            " cross apply dbo.fnc_LANBERIA_FE_GetTipoDocumento (F.codditt,F.tm_tipork, " &
                            "   F.tm_anno, F.tm_serie, F.tm_numdoc) tipoDocumento "

            ' Base filter of every warehouse query. All ranges are inclusive BETWEEN tests. Series
            ' compare as strings, while numbers and accounts are concatenated as literals, so
            ' daNumero 5 with aNumero 5 selects only number 5. Pro-forma documents are never
            ' selected.
            strWhere = " WHERE F.codditt=" & CLN__STD.CStrSQL(codditt) & vbCrLf &
                       "   AND F.tm_serie BETWEEN " & CLN__STD.CStrSQL(daSerie) & " AND " & CLN__STD.CStrSQL(aSerie) & vbCrLf &
                       "   AND F.tm_numdoc BETWEEN " & daNumero & " AND " & aNumero & vbCrLf &
                       "   AND F.tm_conto BETWEEN " & daConto & " AND " & aConto & vbCrLf &
                       "   AND F.tm_datdoc BETWEEN " & CLN__STD.CDataSQL(daData) & " AND " & CLN__STD.CDataSQL(aData) & vbCrLf &
                       "   AND F.tm_proforma <>'S'" & vbCrLf
            ' EXT is the destination row when EXT2 found one, which needs COGE and a non-zero
            ' tm_coddest matching an active destination row; otherwise EXT is the row with
            ' hh_destdiv 0. A document with no EXT row passes this block. One with an EXT row
            ' passes only for type P or A dated on or after the matching start date, so any other
            ' hh_tipo is filtered out here without a discard entry from this method.
            strWhere &= "   -- Applico a TM.tm_datdoc docmag il filtro delle date di inizio FE per i diversi tipi di cliente : PA,PR,Estero" & vbCrLf &
                        "   AND " & vbCrLf &
                        "   (" & vbCrLf &
                        "       EXT.codditt is null " & vbCrLf &
                        "       OR " & vbCrLf &
                        "       ( " & vbCrLf &
                        "           EXT.codditt is not null " & vbCrLf &
                        "           AND " & vbCrLf &
                        "           (" & vbCrLf &
                        vbTab & vbTab & vbTab & "    -- CASO : cliente estero con controllo su ns anagrafica " & vbCrLf &
                        "               EXT.hh_coddest='XXXXXXX' " & vbCrLf &
                        "               and EXT.hh_tipo='P' " & vbCrLf &
                        "               and F.tm_datdoc >= " & CLN__STD.CDataSQL(dtInizioEstero) & vbCrLf &
                        "           )" & vbCrLf &
                        "           OR " & vbCrLf &
                        "           (" & vbCrLf &
                        vbTab & vbTab & vbTab & "-- CASO : cliente italia PA " & vbCrLf &
                        "           EXT.hh_tipo='A' " & vbCrLf &
                        "           and F.tm_datdoc >= " & CLN__STD.CDataSQL(dtInizioPA) & vbCrLf &
                        "           )" & vbCrLf &
                        "           or " & vbCrLf &
                        "           (" & vbCrLf &
                        "           EXT.hh_tipo='P' " & vbCrLf &
                        "           and EXT.hh_coddest<>'XXXXXXX' " & vbCrLf &
                        "           and F.tm_datdoc >= " & CLN__STD.CDataSQL(dtInizioPR) & vbCrLf &
                        "           )" & vbCrLf &
                        "       ) " & vbCrLf &
                        "   )" & vbCrLf

            ' anno 0 means no year filter; any other value must match tm_anno exactly.
            If anno <> 0 Then
                strWhere &= " AND F.tm_anno=" & anno & vbCrLf
            End If
            ' tipoDoc goes through LIKE, so it may carry SQL wildcards, and '2' also matches type
            ' L. With '%' or an empty string, the filter instead keeps three groups: types flagged
            ' for import; types mapped to TD16–TD23 for the document's bill type (or bill type 0)
            ' within the mapping's validity dates; and documents whose bill type matches the
            ' self-billing parameter.
            If tipoDoc <> "%" AndAlso tipoDoc <> "" Then
                If tipoDoc <> "2" Then
                    strWhere &= " AND F.tm_tipork  LIKE  " & CLN__STD.CStrSQL(tipoDoc) & vbCrLf
                Else
                    strWhere &= " AND (F.tm_tipork  LIKE  " & CLN__STD.CStrSQL(tipoDoc) & " or F.tm_tipork  LIKE 'L' )" & vbCrLf
                End If
            Else
                'if tpdoc is blank the documents shown are all those that have tk checked in Ork
                strWhere &= " And (F.tm_tipork In  " & vbCrLf &
                                                " (Select hh_tipork FROM LANBERIA_FE_TabTipork where hh_import = 'S'   " & vbCrLf &
                                            "union" & vbCrLf &
                                        vbTab & vbTab & vbTab & "Select  top 1 hh_tipork" & vbCrLf &
                                        vbTab & vbTab & vbTab & vbTab & "From [dbo].[LANBERIA_FE_Map_TipiDocumento] td" & vbTab & vbTab & vbCrLf &
                                        vbTab & vbTab & vbTab & vbTab & "WHERE td.codditt = F.codditt " & vbCrLf &
                                        vbTab & vbTab & vbTab & vbTab & vbTab & "And hh_tipork =F.tm_tipork " & vbCrLf &
                                        vbTab & vbTab & vbTab & vbTab & vbTab & "And hh_tipobf in (isnull(F.tm_tipobf,0),0) " & vbCrLf &
                                        vbTab & vbTab & vbTab & vbTab & vbTab & "And hh_dt_ini_val <= F.tm_datdoc " & vbCrLf &
                                        vbTab & vbTab & vbTab & vbTab & vbTab & "And hh_dt_fine_val >= F.tm_datdoc " & vbCrLf &
                                        vbTab & vbTab & vbTab & vbTab & "And hh_tipo_doc_fe in('TD20','TD21','TD22','TD23','TD16', 'TD17','TD18','TD19') " & vbCrLf &
                                        vbTab & vbTab & vbTab & vbTab & "Order by hh_tipobf desc )" & vbCrLf &
                          " Or isnull(pafe.hh_codice,'') <> '' )" & vbCrLf
            End If

            ' A document already in LANBERIA_FE_TestMag is skipped when hh_xxtipobf is positive, or
            ' when it is 0 and a manual invoice number is set. Other existing rows do not block a
            ' new search.
            strWhere &= "   AND  NOT EXISTS ( " & vbCrLf &
                        "  SELECT  1  FROM  " &
                                    "LANBERIA_FE_TestMag as F2 " & vbCrLf &
                        "  WHERE  f.codditt = f2.codditt  " & vbCrLf &
                        "   AND f.tm_tipork = f2.hh_tipork  " & vbCrLf &
                        "   AND f.tm_anno = f2.hh_anno " & vbCrLf &
                        "   AND f.tm_serie = f2.hh_serie  " & vbCrLf &
                        "   AND f.tm_numdoc = f2.hh_numdoc" & vbCrLf &
                        "   AND ( " & vbCrLf &
                        "       F2.hh_xxtipobf > 0 " & vbCrLf &
                        "       OR ( " & vbCrLf &
                        "           NOT F2.hh_num_fatt_manuale IS NULL " & vbCrLf &
                        "           AND F2.hh_xxtipobf = 0 " & vbCrLf &
                        "           ) " & vbCrLf &
                        "       ) " & vbCrLf &
                        "   )   " & vbCrLf

            '02/05/2023
            If bFatturaSemplificata Then
                ' filtroFattSemplificata is appended verbatim, so it must be SQL text that begins
                ' with its own connective. Because it becomes part of strWhere, it narrows every
                ' check and the final insert alike.
                strWhere &= filtroFattSemplificata
            End If

            If moduloCogeAttivo Then

                ' With COGE a document passes in four cases: it is marked accounted and its
                ' registration exists in prinot; its bill type is self-billing; its type is
                ' TD20–TD23; or it is TD16–TD19 and dated before dtInizioNumMagpn. For example, a
                ' document of any other type with tm_flcont 'N' fails and is logged as E002.
                strCondCoge = "   And  (" & vbCrLf &
                              "          (f.tm_flcont = 'S' AND  EXISTS  ( select 1  FROM  prinot as pn  " & vbCrLf &
                              "              WHERE   f.codditt = pn.codditt " &
                                                        "And f.tm_datregef = pn.pn_datreg And f.tm_numregef = pn.pn_numreg)" & vbCrLf &
                              "          ) " & vbCrLf &
                              "   Or pafe.hh_valore Is Not null   " &
                              "Or   tipoDocumento.hh_tipo_documento in ('TD20','TD21','TD22','TD23') " & vbCrLf &
                              "   OR   (   tipoDocumento.hh_tipo_documento IN (" & vbTab & "'TD16' ,'TD17','TD18','TD19'" & vbTab & ") " & vbCrLf &
                              "                              And (    "

                ' With numerator management off, the TD16–TD19 exception compares today's date
                ' instead of tm_datdoc. It therefore admits every such document until the start
                ' date is reached, and none afterwards.
                If gestioneNumeratorePN Then
                    strCondCoge &= "  f.tm_datdoc "
                Else
                    strCondCoge &= "  GETDATE() "
                End If
                strCondCoge &= "         < " & CLN__STD.CDataSQL(dtInizioNumMagpn) & "   ) " & vbCrLf &
                                     "                              )  ) " & vbCrLf

                ' strOtherInfoFE keeps only documents whose type function returns hh_ret 0. It
                ' narrows the E001 and E002 queries only; the final insert does not include it.
                strOtherInfoFE &= " And EXISTS ( " & vbCrLf &
                              " SELECT * FROM fnc_LANBERIA_FE_GetTipoDocumento (f.codditt, f.tm_tipork, f.tm_anno,f.tm_serie ,f.tm_numdoc) " & vbCrLf &
                              " where hh_ret=0) " & vbCrLf
            Else
                ' A single space leaves the final insert unchanged. The E002 query would also log
                ' nothing here, since NOT (1=1 ) is false for every row.
                strCondCoge = " "
            End If


            '==================================================================================================
            ' -- Condizione sull'anagrafica
            '==================================================================================================
            strCondAnagrafica = "      " & vbCrLf
            ' With the registry-history module, the anasto row valid on tm_datdoc (INX 1) wins
            ' over the current anagra row (INX 2) through TOP 1 ORDER BY INX; the current row is
            ' checked only when no history row covers that date. The lookup uses F.tm_conto, not
            ' the billing account an.an_conto. For example, a history row with an empty VAT number
            ' and fiscal code fails the document even if the current record has both.
            If IsModuloAnaGenAttivo() Then
                strCondAnagrafica &= vbCrLf &
                "And  EXISTS " & vbCrLf &
                "(" & vbCrLf &
                "   SELECT T1.* FROM ( " & vbCrLf &
                "       SELECT TOP 1 T2.* FROM (" & vbCrLf &
                "           SELECT 1 AS INX,anas.as_persfg as PFG,anas.as_codfis as CodFisc,anas.as_pariva as Pariva " & vbCrLf &
                "           FROM anagra anad " & vbCrLf &
                "           INNER JOIN anasto anas " & vbCrLf &
                "           ON anas.as_codanag=anad.an_codanag " & vbCrLf &
                "           WHERE 1=1 " & vbCrLf &
                "           And anad.codditt = F.codditt " & vbCrLf &
                "           And anad.an_conto = F.tm_conto " & vbCrLf &
                "           And datediff(dd, as_datini, F.tm_datdoc) >= 0 " & vbCrLf &
                "           And datediff(dd, as_datfin, F.tm_datdoc) <= 0 " & vbCrLf &
                "       UNION " & vbCrLf &
                "           SELECT 2 AS INX,anad.an_persfg as PFG,an_codfis as CodFisc,an_pariva as Pariva " & vbCrLf &
                "           FROM anagra anad " & vbCrLf &
                "           WHERE anad.codditt = F.codditt And anad.an_conto = F.tm_conto " & vbCrLf &
                "       ) T2 " & vbCrLf &
                "       ORDER BY INX " & vbCrLf &
                "   ) T1 " & vbCrLf &
                "   WHERE ( " & vbCrLf &
                "       (PFG='F' AND Left(IsNull(Pariva,''), 1) not IN ('8','9')) " & vbCrLf &
                "       OR " & vbCrLf &
                "       (PFG='G' AND Left(IsNull(Pariva,''), 1) not IN ('8','9')) " & vbCrLf &
                "   ) " & vbCrLf &
                "   AND (Isnull(Pariva,'')<>'' or isnull(CodFisc,'')<>'') " & vbCrLf &
                ")"
            Else
                ' Without that module the billing account row an is tested. The person flag must
                ' be F or G, and the VAT number must not start with 8 or 9; an empty VAT number
                ' passes that part because its first character is ''. The last test is on NULL,
                ' not on empty, so an_pariva '' with an_codfis '' passes here, while the history
                ' branch would reject it.
                strCondAnagrafica &= vbCrLf &
                                "AND " & vbCrLf &
                                "( " & vbCrLf &
                                "   ( " & vbCrLf &
                                "       (an.an_persfg = 'F' and Left(IsNull(an.an_pariva,''), 1) not IN ('8','9')) " & vbCrLf &
                                "       or" & vbCrLf &
                                "       (an.an_persfg = 'G' and Left(IsNull(an.an_pariva,''), 1) not IN ('8','9')) " & vbCrLf &
                                "   ) " & vbCrLf &
                                "   and (an.an_pariva is not  null or an.an_codfis is not null) " & vbCrLf &
                                ")"
            End If

            'Storno totale della fatura con partitario
            If moduloCogeAttivo Then
                ' A registration is caught when a scaden row reached through its prinot lines has
                ' a negative signed amount and refers to a document other than the partita itself,
                ' compared by year, series or number. A rows are negated, so both D -50 and A 50
                ' give -50. E003 logs those documents, and the final insert keeps the NOT EXISTS.
                strStornoResiduo = " AND NOT EXISTS (SELECT 1 FROM prinot P JOIN scaden S ON P.codditt=S.codditt AND P.pn_conto=S.sc_conto AND P.pn_annpar = S.sc_annpar AND P.pn_alfpar = S.sc_alfpar AND P.pn_numpar = S.sc_numpar WHERE (CASE sc_darave WHEN 'A' THEN sc_importo*-1 ELSE sc_importo END) < 0  AND (YEAR(S.sc_datdoc)<>S.sc_annpar OR S.sc_alfdoc<>S.sc_alfpar OR S.sc_numdoc<>S.sc_numpar)  AND P.codditt=F.codditt  AND P.pn_datreg=F.tm_datregef AND P.pn_numreg=F.tm_numregef) "
            Else
                ' An empty string turns off both the E003 check and its part in the final insert.
                strStornoResiduo = ""
            End If


            If moduloCogeAttivo Then
                strEsclusoDifferimentoPagamento = "      " & vbCrLf
                ' With COGE the schedule comes from scaden, matched on the registration and on the
                ' partita year, series and number. pg is the outer query's payment row for
                ' F.tm_codpaga, so a document with no schedule row still needs its own payment
                ' type mapped. A match can be the generic mapping for the type (code 0), the one
                ' for type and code with subtype 0, or pag3, which compares the type with
                ' ID_CodiceSottotipoPagamento for the same code.
                strEsclusoDifferimentoPagamento &= "   AND  EXISTS  (  " & vbCrLf &
                                                   "                SELECT  1  " & vbCrLf &
                                                   "                FROM     testmag AS tm LEFT JOIN " & vbCrLf &
                                                   "                             scaden AS sc ON tm.codditt = sc.codditt AND tm.tm_datregef = sc.sc_datreg AND tm.tm_numregef = sc.sc_numreg AND tm.tm_anno = sc.sc_annpar AND " & vbCrLf &
                                                   "                             tm.tm_serie = sc.sc_alfpar And tm.tm_numdoc = sc.sc_numpar " & vbCrLf &
                                                   "                         LEFT JOIN LANBERIA_FE_Map_ModalitaPagamento as pag ON isnull(sc.sc_tippaga, pg.tb_tippaga) = pag.ID_TipoPagamento and pag.ID_CodicePagamento = 0 " &
                                                   "                        LEFT JOIN LANBERIA_FE_Map_ModalitaPagamento as pag2 ON isnull(sc.sc_tippaga, pg.tb_tippaga) = pag2.ID_TipoPagamento and pag2.ID_CodiceSottotipoPagamento=0  and isnull(sc.sc_codpaga,pg.tb_codpaga) = pag2.ID_CodicePagamento " &
                                                   "                        LEFT JOIN LANBERIA_FE_Map_ModalitaPagamento as pag3 ON isnull(sc.sc_tippaga, pg.tb_tippaga) = pag3.ID_CodiceSottotipoPagamento and pag3.ID_CodiceSottotipoPagamento>0  and isnull(sc.sc_codpaga,pg.tb_codpaga) = pag3.ID_CodicePagamento " &
                                                   "                WHERE   f.codditt = tm.codditt " &
                                                   "AND f.tm_tipork = tm.tm_tipork AND f.tm_anno = tm.tm_anno " & vbCrLf &
                                                   "                         AND f.tm_serie = tm.tm_serie AND f.tm_numdoc = tm.tm_numdoc       " & vbCrLf &
                                                   "                         AND (pag.ID_TipoPagamento is not null OR pag2.ID_TipoPagamento is not null OR pag3.ID_TipoPagamento is not null)" & vbCrLf &
                                                   "                 )  " & vbCrLf

            Else
                ' Here too a schedule row without hh_tipopaga falls back to the document's payment
                ' type through the outer pg row. Unlike the COGE branch, pag2 has no subtype
                ' condition and there is no subtype mapping.
                strEsclusoDifferimentoPagamento = "      " & vbCrLf
                ' Without COGE the schedule comes from LANBERIA_FE_Scadenze. A document with no
                ' schedule row passes; otherwise at least one row needs a mapped type, generic or
                ' for the specific code.
                strEsclusoDifferimentoPagamento &= "   AND  EXISTS  (  " & vbCrLf &
                                               "                SELECT  1  " & vbCrLf &
                                               "                FROM     testmag AS tm " & vbCrLf &
                                               "                         LEFT JOIN LANBERIA_FE_Scadenze AS sc ON tm.codditt = sc.codditt and tm.tm_anno = sc.hh_anno AND " & vbCrLf &
                                               "                             tm.tm_tipork = sc.hh_tipork AND tm.tm_serie = sc.hh_serie And tm.tm_numdoc = sc.hh_numerodoc " & vbCrLf &
                                               "                         LEFT JOIN LANBERIA_FE_Map_ModalitaPagamento as pag ON isnull(sc.hh_tipopaga, pg.tb_tippaga) = pag.ID_TipoPagamento and pag.ID_CodicePagamento = 0 " &
                                               "                        LEFT JOIN LANBERIA_FE_Map_ModalitaPagamento as pag2 ON isnull(sc.hh_tipopaga, pg.tb_tippaga) = pag2.ID_TipoPagamento and isnull(sc.hh_codpaga,pg.tb_codpaga) = pag2.ID_CodicePagamento " &
                                               "                WHERE f.codditt = tm.codditt AND f.tm_tipork = tm.tm_tipork AND f.tm_anno = tm.tm_anno " & vbCrLf &
                                               "                         AND f.tm_serie = tm.tm_serie AND f.tm_numdoc = tm.tm_numdoc       " & vbCrLf &
                                               "                         AND (" & vbCrLf &
                                               "                                 (sc.codditt is not null and pag.ID_TipoPagamento is not null) " & vbCrLf &
                                               "                                 or (sc.codditt is not null and pag2.ID_TipoPagamento is not null) " & vbCrLf &
                                               "                                 or (sc.codditt is null)" & vbCrLf &
                                               "                             ) " & vbCrLf &
                                               "                 )  " & vbCrLf

            End If

            ' OUTER APPLY that finds one movement line whose mm_stasino is not N or B, whose VAT
            ' code has rate 0, and whose code has no nature mapping valid on tm_datdoc. TOP 1 is
            ' enough because only presence matters, and nature.mm_numdoc is NULL when no such line
            ' exists. Being a FROM-clause item, it must come after strDatiGenAltro and before
            ' strWhere.
            strPartFrom = "                    outer apply( SELECT top 1 f2.mm_numdoc" & vbCrLf &
                          "                               FROM  [Fnc_LANBERIA_FE_MovMag](0, f.codditt, " &
                                                                "f.tm_tipork, f.tm_anno, f.tm_serie, f.tm_numdoc)AS F2" & vbCrLf &
                          "                               INNER JOIN tabciva AS tabIva ON f2.mm_codiva = tabIva.tb_codciva" & vbCrLf &
                          "                               LEFT JOIN LANBERIA_FE_Map_Natura AS codIva ON f2.mm_codiva = codIva.ID_CodiceIva" & vbCrLf &
                          "                                               AND f.tm_datdoc BETWEEN codIva.dt_ini_val" & vbCrLf &
                          "                                                               AND codIva.dt_fine_val" & vbCrLf &
                          "                               WHERE f2.mm_stasino NOT IN (" & vbCrLf &
                          "                                                               'N'" & vbCrLf &
                          "                                                               ,'B'" & vbCrLf &
                          "                                                               )" & vbCrLf &
                          "                                               AND tabIva.tb_aliq = 0" & vbCrLf &
                          "                                               AND codIva.ID_CodiceIva IS NULL) nature"
            ' Has no leading AND. The final insert adds ' AND ' in front of it, and the E005 check
            ' wraps it in NOT ( ), which selects the documents that do have such a line.
            strWherePart = "nature.mm_numdoc is null"

            '==================================================================================================
            '== 11/02/2023 [FE 1.7]-----------------------------------------------------------------------------
            '== Aggiunto controllo per la TD22 di presenza di fatture di acquisto da liquidare ad integrazione,
            '== questo controllo resta valido anche per la voce relativa alle fatture di autofatturazione
            '== Fatture : Extra Ue - Intracomunitarie
            '==================================================================================================
            strPartAutoFatture = "      " & vbCrLf &
                "               AND  ( " & vbCrLf &
                "                      ( ( ISNULL(pafe.hh_codice,'') <> '' OR  tipoDocumento.hh_tipo_documento in ('TD21','TD22','TD23','TD16', 'TD17','TD18','TD19'))  " &
                " And (FC.numdocex <> '' OR tm_numpar <> 0) AND tm_datpar IS NOT NULL ) " &
                "                      OR ( ISNULL(pafe.hh_codice,'') = '' and tipoDocumento.hh_tipo_documento not in ('TD21','TD22','TD23','TD16', 'TD17','TD18','TD19') )" &
                "                  )   " & vbCrLf
            '==================================================================================================

            strPartExtSocieta = "      " & vbCrLf &
                                vbTab & "            AND ((CONTO.hh_conto IS NOT NULL AND (EXT.hh_tipo is not null or EXTA.hh_tipo is not null)) OR CONTO.hh_conto IS NULL) " & vbCrLf
            ' Every check query follows the pattern ' AND (NOT (1=1 fragment))', which selects the
            ' documents that pass strWhere but fail the fragment. A fragment that evaluates to
            ' NULL makes the NOT unknown too, so such a document is neither logged nor inserted.
            ' Here the fragment is strPartExtSocieta: a document with a billing account from CONTO
            ' but with neither an EXT nor an EXTA row fails and is logged as E001.
            strSql = strSelDatiGenerali &
                    strDatiGenAltro &
                    strWhere &
                    " AND (" &
                    "         NOT ( 1=1  " & vbCrLf &
                    strPartExtSocieta & vbCrLf &
                    "               )   " & vbCrLf &
                    "       )           " & vbCrLf &
                    strOtherInfoFE

            dtFatt = OpenRecordset(strSql, CLE__APP.DBTIPO.BD, Nothing)
            'Escudere le fatture con conto di fatturazione non presente in anagrafica estesa
            If dtFatt.Rows.Count > 0 Then
                ' Each failing row is logged separately. A document failing several checks is
                ' handed to the logger once per check, each time with that check's code and
                ' reason. The loop stops at the first logging failure.
                For Each r As DataRow In dtFatt.Rows
                    strEscluso = "E001"
                    motivazione = "Documento con conto non è censito nei [Dati anagrafici Fatturazione Elettronica]"
                    ' The logger receives instid and oConn, so its entries carry this search's id
                    ' and belong to the open transaction. It gets the whole row and reports its
                    ' own failure through strReturnError.
                    If AggiornaDocumentiEsclusiDaImport(instid, oConn, r,
                                                        strEscluso, motivazione, strReturnError) = False Then
                        ' On a logging failure the transaction is rolled back and the connection
                        ' closed before the throw; the Catch then reports the message built here.
                        ' The Finally's checks act only on what is still open. The same block
                        ' follows every logging call below.
                        If Me.IsInTrans Then
                            AnnullaTrans()
                        End If
                        If oConn.State = ConnectionState.Open Then oConn.Close()
                        ' The routine name is put in front of the logger's own text, so the
                        ' reported message shows both where the failure happened and why.
                        strReturnError = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strReturnError
                        Throw New SytaVan.NTSException(oApp.Tr(Me, 0, strReturnError))
                    End If
                Next
            End If

            ' E002 needs strCondCoge, which only has content with COGE.
            If moduloCogeAttivo Then

                ' E002 covers documents that fail strCondCoge, that is, unaccounted documents that
                ' none of the self-billing, TD20–TD23 or early TD16–TD19 exceptions cover.
                strSql = strSelDatiGenerali &
                        strDatiGenAltro &
                        strWhere &
                        " AND (" &
                        "         NOT ( 1=1  " & vbCrLf &
                        strCondCoge & vbCrLf &
                        "               )   " & vbCrLf &
                        "       )           " & vbCrLf

                ' With COGE, strOtherInfoFE is always set, so this always restricts E002 to
                ' documents whose type function returns hh_ret 0. Documents with any other hh_ret
                ' are left to the later checks.
                If strOtherInfoFE <> "" Then
                    strSql &= strOtherInfoFE
                End If
                dtFatt = OpenRecordset(strSql, CLE__APP.DBTIPO.BD, Nothing)
                'Escludere le fatture senza contabilizzazione
                If dtFatt.Rows.Count > 0 Then
                    For Each r As DataRow In dtFatt.Rows
                        strEscluso = "E002"
                        motivazione = "Documento non Contabilizzato"
                        If AggiornaDocumentiEsclusiDaImport(instid, oConn, r,
                                                        strEscluso, motivazione, strReturnError) = False Then
                            If Me.IsInTrans Then
                                AnnullaTrans()
                            End If
                            If oConn.State = ConnectionState.Open Then oConn.Close()
                            strReturnError = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strReturnError
                            Throw New SytaVan.NTSException(oApp.Tr(Me, 0, strReturnError))
                        End If
                    Next
                End If
            End If

            If strStornoResiduo <> "" Then
                ' E003 selects the documents for which the storno NOT EXISTS fails, that is,
                ' documents whose registration has a matching storno row. Unlike the other checks,
                ' this query has no outer 'AND (' wrapper around the NOT.
                strSql = strSelDatiGenerali & strDatiGenAltro & strWhere & " AND NOT (1=1 " & strStornoResiduo & ")"
                dtFatt = OpenRecordset(strSql, CLE__APP.DBTIPO.BD, Nothing)
                'Escludere le fatture nate come stornoresiduo
                If dtFatt.Rows.Count > 0 Then
                    For Each r As DataRow In dtFatt.Rows
                        strEscluso = "E003"
                        ' The reason contains a vbLf, so it spans two lines wherever it is shown.
                        motivazione = "Documento riferito a storni avvenuti in un momento successivo al pagamento di una fattura " & vbLf & "   (caso di una fattura già saldata completamente o parzialmente che viene stornata da una NC con importo superiore al residuo)"
                        If AggiornaDocumentiEsclusiDaImport(instid, oConn, r,
                                                        strEscluso, motivazione, strReturnError) = False Then
                            If Me.IsInTrans Then
                                AnnullaTrans()
                            End If
                            If oConn.State = ConnectionState.Open Then oConn.Close()
                            strReturnError = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strReturnError
                            Throw New SytaVan.NTSException(oApp.Tr(Me, 0, strReturnError))
                        End If
                    Next
                End If
            End If

            ' E004 covers documents whose payment schedule has no mapped payment type, following
            ' whichever branch was chosen above. This query and the E006 query pass oConn to
            ' OpenRecordset; the other checks pass Nothing.
            strSql = strSelDatiGenerali &
                     strDatiGenAltro &
                     strWhere &
                     " AND (" &
                     "         NOT ( 1=1  " & vbCrLf &
                     strEsclusoDifferimentoPagamento & vbCrLf &
                     "               )   " & vbCrLf &
                     "       )           " & vbCrLf

            dtFatt = OpenRecordset(strSql, CLE__APP.DBTIPO.BD, oConn)
            If dtFatt.Rows.Count > 0 Then
                For Each r As DataRow In dtFatt.Rows
                    strEscluso = "E004"
                    motivazione = "Documento con [tipo pagamento] non mappato nelle tabella [Mod.pag.(ft.emesse)]"
                    If AggiornaDocumentiEsclusiDaImport(instid, oConn, r,
                                                        strEscluso, motivazione, strReturnError) = False Then
                        If Me.IsInTrans Then
                            AnnullaTrans()
                        End If
                        If oConn.State = ConnectionState.Open Then oConn.Close()
                        strReturnError = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strReturnError
                        Throw New SytaVan.NTSException(oApp.Tr(Me, 0, strReturnError))
                    End If
                Next
            End If


            'Ricerca delle fatture senza tipo natura esenzione iva (TD17,TD18,TD19,TD20,TD21,TD22,TD23)
            strSql = strSelDatiGenerali & _
                     strDatiGenAltro & _
                     strPartFrom & _
                     strWhere & _
                     " AND (" & _
                     "         NOT ( " & vbCrLf & _
                     strWherePart & vbCrLf & _
                     "               )   " & vbCrLf & _
                     "       ) "


            ' E005 adds strPartFrom to the FROM clause and selects the documents where
            ' nature.mm_numdoc is not NULL, that is, documents with at least one unmapped
            ' zero-rate line.
            dtFatt = OpenRecordset(strSql, CLE__APP.DBTIPO.BD, Nothing)
            'esclusione documento senza natura in caso di documento con iva esente
            If dtFatt.Rows.Count > 0 Then
                ' strQ is the shared start of the per-document VAT code query. It ends with an
                ' open 'AND (' that the loop closes after adding the document's key.
                strQ = "SELECT distinct tabIva.tb_codciva  " & _
                    " FROM testmag f      " & _
                    " OUTER apply [Fnc_LANBERIA_FE_MovMag] ( 0, f.codditt, f.tm_tipork, f.tm_anno, f.tm_serie, f.tm_numdoc) as F2       " & _
                    " inner join tabciva as tabIva on f2.mm_codiva = tabIva.tb_codciva      " & _
                    " left join LANBERIA_FE_Map_Natura as codIva on f2.mm_codiva = codIva.ID_CodiceIva and  " & _
                    " F.tm_datdoc BETWEEN codIva.dt_ini_val and  codIva.dt_fine_val   " & _
                    " WHERE   f2.mm_stasino NOT IN ('N', 'B')        " & _
                    "    AND tabIva.tb_aliq = 0 and codIva.ID_CodiceIva is null       " & _
                    " AND ("

                For Each r As DataRow In dtFatt.Rows
                    ' The document key is written into the SQL text: codditt and series through
                    ' CStrSQL, year and number as their ToString text. Only one document is
                    ' queried at a time, so each discard message lists only that document's codes.
                    strQRiga = strQ & "   (f.codditt = " & CLN__STD.CStrSQL(r("codditt")) & " And f.tm_tipork = " & CLN__STD.CStrSQL(r("tm_tipork")) & " And f.tm_anno = " & r("tm_anno").ToString &
                                  " And f.tm_serie = " & CLN__STD.CStrSQL(r("tm_serie")) & " And f.tm_numdoc = " & r("tm_numdoc").ToString & ")"
                    strQRiga &= ")"
                    dttCodiciIva = New DataTable
                    dttCodiciIva = OpenRecordset(strQRiga, CLE__APP.DBTIPO.BD, Nothing)
                    ' Joins the codes with commas, trimming each one; with codes 10 and 15 the
                    ' reason ends with '10,15'. When no codes come back, the reason ends right
                    ' after the colon.
                    Dim strCodiciIva As String = ""
                    For Each drCodIva As DataRow In dttCodiciIva.Rows
                        If strCodiciIva <> "" Then strCodiciIva &= ","
                        strCodiciIva &= CLN__STD.NTSCStr(drCodIva.Item("tb_codciva")).Trim

                    Next
                    ' A new table is created for every document, so each one is disposed before
                    ' the next iteration.
                    dttCodiciIva.Dispose()

                    strEscluso = "E005"
                    motivazione = "Documento con Cod.iva ad aliquota zero non mappati con Codice Natura Esenzione: " & strCodiciIva
                    If AggiornaDocumentiEsclusiDaImport(instid, oConn, r,
                                                        strEscluso, motivazione, strReturnError) = False Then
                        If Me.IsInTrans Then
                            AnnullaTrans()
                        End If
                        If oConn.State = ConnectionState.Open Then oConn.Close()
                        strReturnError = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strReturnError
                        Throw New SytaVan.NTSException(oApp.Tr(Me, 0, strReturnError))
                    End If
                Next
            End If

            '==================================================================================================
            '== 11/02/2023 [FE 1.7]-----------------------------------------------------------------------------
            '== Aggiunto controllo per la TD22 di presenza di fatture di acquisto da liquidare ad integrazione
            '== Fatture : Extra Ue - Intracomunitarie
            '==================================================================================================
            strSql = strSelDatiGenerali &
                     strDatiGenAltro &
                     strWhere &
                     " AND (" &
                     "         NOT ( 1=1  " & vbCrLf &
                     strPartAutoFatture & vbCrLf &
                     "               )   " & vbCrLf &
                     "       )           " & vbCrLf
            '==================================================================================================
            dtFatt = OpenRecordset(strSql, CLE__APP.DBTIPO.BD, oConn)
            'esclusione documento senza numero partita in caso di autofattura
            If dtFatt.Rows.Count > 0 Then
                ' E006 (fragment strPartAutoFatture): self-billing documents and types TD16–TD19
                ' and TD21–TD23 need a non-empty external document number or a non-zero tm_numpar,
                ' plus a tm_datpar. For example, a TD17 document with numdocex '' and tm_numpar 0
                ' fails even when tm_datpar is set. TD20 is in neither list, so a TD20 document
                ' without the self-billing bill type falls in the second branch and passes.
                For Each r As DataRow In dtFatt.Rows
                    strEscluso = "E006"
                    motivazione = "Documento di tipo AUTOFATTURA o SELF BILLING con numero/data partita non valorizzati nel piede del documento."
                    If AggiornaDocumentiEsclusiDaImport(instid, oConn, r,
                                                        strEscluso, motivazione, strReturnError) = False Then
                        If Me.IsInTrans Then
                            AnnullaTrans()
                        End If
                        If oConn.State = ConnectionState.Open Then oConn.Close()
                        strReturnError = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strReturnError
                        Throw New SytaVan.NTSException(oApp.Tr(Me, 0, strReturnError))
                    End If
                Next
            End If

            strSql = strSelDatiGenerali &
                     strDatiGenAltro &
                     strWhere &
                     " AND (" &
                     "         NOT ( 1=1  " & vbCrLf &
                     strCondAnagrafica & vbCrLf &
                     "               )   " & vbCrLf &
                    "     )           " & vbCrLf
            dtFatt = OpenRecordset(strSql, CLE__APP.DBTIPO.BD, Nothing)
            'esclusione documento senza indicazione di codice fisfale e partiva
            If dtFatt.Rows.Count > 0 Then
                ' E007 uses strCondAnagrafica. Which branch of that fragment applied depends on
                ' the registry-history module, tested again below for the message.
                For Each r As DataRow In dtFatt.Rows
                    strEscluso = "E007"
                    ' With the history module, the message points to the history record, because
                    ' the an_codfis and an_pariva in the row come from the current record and need
                    ' not be the values that were tested.
                    If IsModuloAnaGenAttivo() Then
                        motivazione = "Documento con P.Iva/Cod.Fisc. non correttamente valorizzati (controllare Cod.Fisc. e P.Iva nello storico anagrafica)"
                    Else
                        motivazione = "Documento con P.Iva/Cod.Fisc. non correttamente valorizzati (Cod.Fisc.:" & r("an_codfis").ToString & ",P.Iva:" & r("an_pariva").ToString & ")"
                    End If
                    If AggiornaDocumentiEsclusiDaImport(instid, oConn, r,
                                                        strEscluso, motivazione, strReturnError) = False Then
                        If Me.IsInTrans Then
                            AnnullaTrans()
                        End If
                        If oConn.State = ConnectionState.Open Then oConn.Close()
                        strReturnError = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strReturnError
                        Throw New SytaVan.NTSException(oApp.Tr(Me, 0, strReturnError))
                    End If
                Next
            End If

            'esclusione documenti con iva di gruppo
            strContoSede = ""
            strContoSede = "      " & vbCrLf
            ' Excluded when Fnc_LANBERIA_FE_Ck_ivaGruppo returns -1 for the document account and
            ' date. A NULL result makes the test UNKNOWN, so that document is neither logged nor
            ' inserted.
            strContoSede &=
                "   AND ( dbo.[Fnc_LANBERIA_FE_Ck_ivaGruppo] (" &
                        CLN__STD.CStrSQL(codditt) & ",F.tm_conto,F.tm_datdoc)<>-1)"
            ' E008 runs the group-VAT fragment through the same NOT wrapper as the other checks.
            strSql = strSelDatiGenerali &
                     strDatiGenAltro &
                     strWhere &
                     " AND (" &
                     "         NOT ( 1=1  " & vbCrLf &
                     strContoSede & vbCrLf &
                     "               )   " & vbCrLf &
                    "     )           " & vbCrLf


            dtFatt = OpenRecordset(strSql, CLE__APP.DBTIPO.BD, Nothing)
            If dtFatt.Rows.Count > 0 Then
                For Each r As DataRow In dtFatt.Rows
                    strEscluso = "E008"
                    ' The reason quotes the fiscal code and VAT number of the billing account's
                    ' current record, taken from the row.
                    motivazione = "Documento con Iva di gruppo: documento con P.Iva/Cod.Fisc. non correttamente valorizzati (Cod.Fisc.:" & r("an_codfis").ToString & ",P.Iva:" & r("an_pariva").ToString & ")"
                    If AggiornaDocumentiEsclusiDaImport(instid, oConn, r,
                                                        strEscluso, motivazione, strReturnError) = False Then
                        If Me.IsInTrans Then
                            AnnullaTrans()
                        End If
                        If oConn.State = ConnectionState.Open Then oConn.Close()
                        strReturnError = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strReturnError
                        Throw New SytaVan.NTSException(oApp.Tr(Me, 0, strReturnError))
                    End If
                Next
            End If

            '==================================================================================================
            '== 18/05/2023
            '==================================================================================================
            strPartEsclusione = " AND  tipoDocumento.hh_ret>=0 "
            ' hh_errore is added to the select list only here, after tb.*, so only this check's
            ' rows carry it. A document whose type function returns a negative hh_ret is logged,
            ' while the final insert keeps hh_ret >= 0.
            strSql = strSelDatiGenerali & ",tipoDocumento.hh_errore" &
                     strDatiGenAltro &
                     strWhere &
                     " AND (" &
                     "         NOT ( 1=1  " & vbCrLf &
                     strPartEsclusione & vbCrLf &
                     "               )   " & vbCrLf &
                    "     )           " & vbCrLf


            dtFatt = OpenRecordset(strSql, CLE__APP.DBTIPO.BD, Nothing)

            'esclusione documento per indicazione nella tabella documenti -2
            If dtFatt.Rows.Count > 0 Then
                For Each r As DataRow In dtFatt.Rows
                    ' This check logs under E008, the same code as the group-VAT check, so only
                    ' the reason text tells the two apart.
                    strEscluso = "E008"
                    motivazione = "Tipo Documento non valorizzato correttamente: " & CLN__STD.CStrSQL(r("hh_errore"))

                    If AggiornaDocumentiEsclusiDaImport(instid, oConn, r,
                                                        strEscluso, motivazione, strReturnError) = False Then
                        If Me.IsInTrans Then
                            AnnullaTrans()
                        End If
                        If oConn.State = ConnectionState.Open Then oConn.Close()
                        strReturnError = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strReturnError
                        Throw New SytaVan.NTSException(oApp.Tr(Me, 0, strReturnError))
                    End If
                Next
            End If

            '==================================================================================================
            '== 21/06/2023
            '== Escluso documento di reso in chiusura esercizio
            '==================================================================================================
            strPartResoChiusura = ""
            ' Matches TD16 documents of type J with a positive total. The fragment has no
            ' connective of its own: E010 puts ' AND ' in front of it, and the final insert wraps
            ' it as ' AND NOT (...)'.
            strPartResoChiusura = "      " & vbCrLf
            strPartResoChiusura &= "             tipoDocumento.hh_tipo_documento IN ('TD16') " & vbCrLf
            strPartResoChiusura &= "               AND " & vbTab & "f.tm_tipork='J' and f.tm_totdoc>0                                            " & vbCrLf

            ' Selects the matching documents directly, without the NOT wrapper the other checks
            ' use, because this fragment describes the failure rather than the pass.
            strSql = strSelDatiGenerali & _
                     strDatiGenAltro & _
                     strWhere & _
                     "   AND   " & strPartResoChiusura & vbCrLf

            dtFatt = OpenRecordset(strSql, CLE__APP.DBTIPO.BD, Nothing)

            If dtFatt.Rows.Count > 0 Then
                For Each r As DataRow In dtFatt.Rows
                    strEscluso = "E010"
                    motivazione = "Nota di Accr. ricevuta con importi positivi, le rettifiche della nota di credito con TD16 devono avere segno negativo.   "
                    If AggiornaDocumentiEsclusiDaImport(instid, oConn, r,
                                                        strEscluso, motivazione, strReturnError) = False Then
                        If Me.IsInTrans Then
                            AnnullaTrans()
                        End If
                        If oConn.State = ConnectionState.Open Then oConn.Close()
                        strReturnError = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImport" & vbCrLf & strReturnError
                        Throw New SytaVan.NTSException(oApp.Tr(Me, 0, strReturnError))
                    End If
                Next
            End If


            ' From here on strPartResoChiusura holds the negated form, so the E010 query above
            ' must run before this reassignment.
            strPartResoChiusura = " AND NOT (" & strPartResoChiusura & ")"


            ' The final insert repeats every check fragment with AND: E002 strCondCoge, E007
            ' strCondAnagrafica, E005 strWherePart (with strPartFrom in FROM), E003
            ' strStornoResiduo, E006 strPartAutoFatture, E001 strPartExtSocieta, E004
            ' strEsclusoDifferimentoPagamento, E008 strContoSede, strPartEsclusione and E010.
            ' strOtherInfoFE is not part of it. Order matters only up to strWhere; the AND
            ' fragments after it can be swapped.
            strSql = strSqlRicerca & strSelTestate &
                     strDatiGenAltro & strPartFrom &
                     strWhere &
                     strCondCoge &
                     strCondAnagrafica &
                     " AND " & strWherePart &
                     strStornoResiduo &
                     strPartAutoFatture &
                     strPartExtSocieta &
                     strEsclusoDifferimentoPagamento &
                     strContoSede &
                     strPartEsclusione &
                     strPartResoChiusura

            ' Runs before the accounting-entry search, whose LANBERIA_FE_Ricerca join for this
            ' instid leaves out entries already inserted here for the same document and account.
            Execute(strSql, CLE__APP.DBTIPO.BD, oConn)

            '
            'Inserimento fatture attive da prima nota solo se la ditta ha il modulo di contabilità ed il tipo di documento sta in import tipi documento


            If (IsModuloCOGEAttivo() Or IsModuloCOGEEasyAttivo()) AndAlso (tipoDoc = "%" Or tipoDoc = "L" Or tipoDoc = "2") Then

                'Inserimento fatture solo se esiste almeno una riga nella map delle causali

                strSql = " Select  count(*) as NCausaliMappate  FROM [LANBERIA_FE_Map_TipiDocumento_Causali]"

                ' The accounting-entry pass is gated on IsModuloCOGEAttivo and
                ' IsModuloCOGEEasyAttivo rather than on moduloCogeAttivo, and on tipoDoc being %,
                ' L or 2. An empty tipoDoc, which selects all warehouse types above, skips this
                ' pass.
                dtNatura = OpenRecordset(strSql, CLE__APP.DBTIPO.BD, Nothing)

                ' COUNT(*) always returns one row, so Rows(0) exists even though And evaluates
                ' both operands. Zero mapped causals skip the whole pass.
                If dtNatura.Rows.Count > 0 And CLN__STD.NTSCInt(dtNatura.Rows(0).Item("NCausaliMappate")) > 0 Then

                    'Verifica se bisogna tenere conto del numeratore della primanota
                    Dim gestioneNumeratorePNManuale As Boolean = False
                    If GetParamFE(codditt, 0, "NumeratoreLiberoPN", strReturn, strIn, strIn2) = True Then
                        ' The value is trimmed and lower-cased before the comparison, so 's' and '
                        ' S ' also turn free numbering on.
                        If strReturn.Trim.ToLower = "S".ToLower Then gestioneNumeratorePNManuale = True
                    End If

                    'Le fatture attive su prima nota vengono estratte senza riferimenti alla tabella Ricerca
                    Dim strSqlPrimaNota As String = ""
                    ' Same extraction as strSqlIns, but without the LANBERIA_FE_CheckImport join,
                    ' the AC/ext presence test and the numerator test, so the P001–P003 checks can
                    ' add their own filter. Its LANBERIA_FE_Ricerca join is not limited to this
                    ' instid. tm_tipork is 'L' for invoices (Fatt_NC 'F'), 'N' for TD08 and '£'
                    ' otherwise.
                    strSqlPrimaNota = "SELECT DISTINCT " & instid & "  AS IdFatt" & vbCrLf &
                    "	                    ,P.codditt AS codditt" & vbCrLf &
                    "	                    , CASE WHEN td.Fatt_NC = 'F' THEN 'L' when td.TipoDocumento='TD08' then 'N' ELSE '£' END AS tm_tipork  --,CASE WHEN td.Fatt_NC = 'F' THEN 'A' ELSE 'N' END AS tm_tipork" & vbCrLf &
                    "	                    ,CASE WHEN td.TipoDocumento IN ('TD16','TD17','TD18','TD19')  THEN YEAR(P.ie_dataScarico) ELSE YEAR(isnull(P.ie_dataScarico, P.pn_datreg)) END AS tm_anno"
                    ' With free numbering, the series comes from the numerator function, and the
                    ' number is DENSE_RANK plus its starting Numeratore. The rank has no PARTITION
                    ' BY, so it counts across every series and year in the result. For example,
                    ' two entries in series A with Numeratore 100 and one in series B with
                    ' Numeratore 50 rank 1, 2 and 3, giving numbers 101, 102 and 53.
                    If gestioneNumeratorePNManuale Then
                        strSqlPrimaNota &= " ,isnull(fnc_prinot.Serie,'') AS tm_serie" & vbCrLf &
                              "                                                          ,DENSE_RANK() OVER (" & vbCrLf &
                              "		                    ORDER BY P.codditt" & vbCrLf &
                              "			                   " & vbCrLf &
                              "			                    ,CASE " & vbCrLf &
                              "				                    WHEN td.TipoDocumento IN ('TD16','TD17','TD18','TD19') " & vbCrLf &
                              "					                    THEN YEAR(P.ie_dataScarico)" & vbCrLf &
                              "				                    ELSE YEAR(isnull(P.ie_dataScarico, P.pn_datreg))" & vbCrLf &
                              "				                    END" & vbCrLf &
                              "			                    ,fnc_prinot.Serie" & vbCrLf &
                              "			                    ,fnc_prinot.Numeratore" & vbCrLf &
                              "			                    ,CASE " & vbCrLf &
                              "				                    WHEN td.TipoDocumento IN ('TD16','TD17','TD18','TD19') " & vbCrLf &
                              "					                    THEN P.ie_dataScarico" & vbCrLf &
                              "				                    ELSE isnull(P.ie_dataScarico, P.pn_datreg)" & vbCrLf &
                              "				                    END" & vbCrLf &
                              "			                    ,AC.an_conto" & vbCrLf &
                              "			                    ,ext.hh_Tipo" & vbCrLf &
                              "			                    ,td.TipoDocumento" & vbCrLf &
                              "			                    ,A.an_conto" & vbCrLf &
                              "			                    ,P.pn_datreg" & vbCrLf &
                              "			                    ,P.pn_numreg" & vbCrLf &
                              "			                    ,CASE WHEN td.TipoDocumento  IN ('TD16','TD17','TD18','TD19') AND TC.tb_segnoiva2 <> '' THEN (" & vbCrLf &
                              "					             --autofatture integrazioni doppio registro iva" & vbCrLf &
                              "                                        SELECT isnull(SUM(pn_importo) + SUM(pn_imponib),0)" & vbCrLf &
                              "					                    FROM prinot pr" & vbCrLf &
                              "					                    INNER JOIN tabciva TI ON Pr.pn_codiva = TI.tb_codciva" & vbCrLf &
                              "						                    AND (" & vbCrLf &
                              "													( TI.tb_revcharge <> 'N' and td.TipoDocumento ='TD16')" & vbCrLf &
                              "												or td.TipoDocumento in ('TD17','TD18','TD19') " & vbCrLf &
                              "												)" & vbCrLf &
                              "					                    WHERE pr.pn_numreg = P.pn_numreg" & vbCrLf &
                              "                                            AND pr.codditt = " & CLN__STD.CStrSQL(codditt) & vbCrLf &
                              "						                    AND pr.pn_datreg = P.pn_datreg" & vbCrLf &
                              "						                    AND (" & vbCrLf &
                              "							                    (" & vbCrLf &
                              "								                    td.Fatt_NC = 'F'" & vbCrLf &
                              "								                    AND pr.pn_darave = 'D'" & vbCrLf &
                              "								                    )" & vbCrLf &
                              "							                    OR (" & vbCrLf &
                              "								                    td.Fatt_NC = 'N'" & vbCrLf &
                              "								                    AND pr.pn_darave = 'A'" & vbCrLf &
                              "								                    )" & vbCrLf &
                              "							                    )" & vbCrLf &
                              "					                    ) " & vbCrLf &
                              "                                --autofatture integrazioni unico registro iva" & vbCrLf &
                              "                                WHEN td.TipoDocumento  IN ('TD16','TD17','TD18','TD19') AND TC.tb_segnoiva2 = '' THEN (" & vbCrLf &
                              "                                        SELECT (isnull(SUM(pn_importo) + SUM(pn_imponib),0))*-1" & vbCrLf &
                              "					                    FROM prinot pr" & vbCrLf &
                              "					                    INNER JOIN tabciva TI ON Pr.pn_codiva = TI.tb_codciva" & vbCrLf &
                              "						                    AND (" & vbCrLf &
                              "													( TI.tb_revcharge <> 'N' and td.TipoDocumento ='TD16')" & vbCrLf &
                              "												or td.TipoDocumento in ('TD17','TD18','TD19') " & vbCrLf &
                              "												)" & vbCrLf &
                              "					                    WHERE pr.pn_numreg = P.pn_numreg" & vbCrLf &
                              "                                            AND pr.codditt = " & CLN__STD.CStrSQL(codditt) & vbCrLf &
                              "						                    AND pr.pn_datreg = P.pn_datreg" & vbCrLf &
                              "						                    AND (" & vbCrLf &
                              "							                    (" & vbCrLf &
                              "								                    td.Fatt_NC = 'F'" & vbCrLf &
                              "								                    AND pr.pn_darave = 'A'" & vbCrLf &
                              "								                    )" & vbCrLf &
                              "							                    OR (" & vbCrLf &
                              "								                    td.Fatt_NC = 'N'" & vbCrLf &
                              "								                    AND pr.pn_darave = 'D'" & vbCrLf &
                              "								                    )" & vbCrLf &
                              "							                    )" & vbCrLf &
                              "					                    ) " & vbCrLf &
                              "                                        ELSE ABS(P.pn_importo) END AS hh_totaledoc" & vbCrLf &
                              "	                    ,td.Fatt_NC AS hh_tipodocnc" & vbCrLf &
                              "		                    ) + fnc_prinot.Numeratore AS tm_numdoc " & vbCrLf
                    Else
                        ' Without free numbering, the registration's own pn_alfdoc and pn_numdoc
                        ' are used unchanged.
                        strSqlPrimaNota &= " ,P.pn_alfdoc AS tm_serie" & vbCrLf &
                              "                                          ,P.pn_numdoc AS tm_numdoc"
                    End If

                    strSqlPrimaNota &= ", P.pn_datreg AS tm_datdoc" & vbCrLf &
                        vbCrLf &
                        "	                    ,0 AS tm_Id_BusinessFile" & vbCrLf &
                        "	                    ,AC.an_conto AS tm_conto" & vbCrLf &
                        "	                    ,0 AS tm_tipobf" & vbCrLf &
                        "	                    ,'' AS tm_note" & vbCrLf &
                        "	                    ,'' AS tm_statocod" & vbCrLf &
                        "	                    ,'S' AS tm_selezionato" & vbCrLf &
                        "	                    ,ext.hh_Tipo AS tm_tipo" & vbCrLf &
                        "	                    ,CASE when  td.TipoDocumento  IN ('TD08') THEN 'N' else  '2' END AS hh_tipoDoc " & vbCrLf &
                        "	                    ,td.TipoDocumento AS hh_TD" & vbCrLf &
                        "	                    ,P.pn_datreg AS hh_datreg" & vbCrLf &
                        "	                    ,P.pn_numreg AS hh_numreg" & vbCrLf &
                        "	                    ,CASE WHEN td.TipoDocumento  IN ('TD16','TD17','TD18','TD19') AND TC.tb_segnoiva2 <> '' THEN (" & vbCrLf &
                        "					             --autofatture integrazioni doppio registro iva" & vbCrLf &
                        "                                        SELECT isnull(SUM(pn_importo) + SUM(pn_imponib),0)" & vbCrLf &
                        "					                    FROM prinot pr" & vbCrLf &
                        "					                    INNER JOIN tabciva TI ON Pr.pn_codiva = TI.tb_codciva" & vbCrLf &
                        "						                    AND (" & vbCrLf &
                        "													( TI.tb_revcharge <> 'N' and td.TipoDocumento ='TD16')" & vbCrLf &
                        "												or td.TipoDocumento in ('TD17','TD18','TD19') " & vbCrLf &
                        "												)" & vbCrLf &
                        "					                    WHERE pr.pn_numreg = P.pn_numreg" & vbCrLf &
                        "                                            AND pr.codditt = " & CLN__STD.CStrSQL(codditt) & vbCrLf &
                        "						                    AND pr.pn_datreg = P.pn_datreg" & vbCrLf &
                        "						                    AND (" & vbCrLf &
                        "							                    (" & vbCrLf &
                        "								                    td.Fatt_NC = 'F'" & vbCrLf &
                        "								                    AND pr.pn_darave = 'D'" & vbCrLf &
                        "								                    )" & vbCrLf &
                        "							                    OR (" & vbCrLf &
                        "								                    td.Fatt_NC = 'N'" & vbCrLf &
                        "								                    AND pr.pn_darave = 'A'" & vbCrLf &
                        "								                    )" & vbCrLf &
                        "							                    )" & vbCrLf &
                        "					                    ) " & vbCrLf &
                        "                                --autofatture integrazioni unico registro iva" & vbCrLf &
                        "                                WHEN td.TipoDocumento  IN ('TD16','TD17','TD18','TD19') AND TC.tb_segnoiva2 = '' THEN (" & vbCrLf &
                        "                                        SELECT (isnull(SUM(pn_importo) + SUM(pn_imponib),0))*-1" & vbCrLf &
                        "					                    FROM prinot pr" & vbCrLf &
                        "					                    INNER JOIN tabciva TI ON Pr.pn_codiva = TI.tb_codciva" & vbCrLf &
                        "						                    AND (" & vbCrLf &
                        "													( TI.tb_revcharge <> 'N' and td.TipoDocumento ='TD16')" & vbCrLf &
                        "												or td.TipoDocumento in ('TD17','TD18','TD19') " & vbCrLf &
                        "												)" & vbCrLf &
                        "					                    WHERE pr.pn_numreg = P.pn_numreg" & vbCrLf &
                        "                                            AND pr.codditt = " & CLN__STD.CStrSQL(codditt) & vbCrLf &
                        "						                    AND pr.pn_datreg = P.pn_datreg" & vbCrLf &
                        "						                    AND (" & vbCrLf &
                        "							                    (" & vbCrLf &
                        "								                    td.Fatt_NC = 'F'" & vbCrLf &
                        "								                    AND pr.pn_darave = 'A'" & vbCrLf &
                        "								                    )" & vbCrLf &
                        "							                    OR (" & vbCrLf &
                        "								                    td.Fatt_NC = 'N'" & vbCrLf &
                        "								                    AND pr.pn_darave = 'D'" & vbCrLf &
                        "								                    )" & vbCrLf &
                        "							                    )" & vbCrLf &
                        "					                    ) " & vbCrLf &
                        "                                        ELSE ABS(P.pn_importo) END AS hh_totaledoc" & vbCrLf &
                        "	                    ,td.Fatt_NC AS hh_tipodocnc" & vbCrLf &
                        "                    FROM (" & vbCrLf &
                        "	                    SELECT P1.*" & vbCrLf &
                        "		                    ,M.mi_alfpro" & vbCrLf &
                        "		                    ,M.mi_numpro" & vbCrLf &
                        "		                    ,isnull(fepa.ie_dataScarico,P1.pn_datreg) as ie_dataScarico" & vbCrLf &
                        "	                    FROM prinot P1" & vbCrLf &
                        "	                    inner joIN moviva M " & vbCrLf &
                        "		                    ON P1.codditt = M.codditt" & vbCrLf &
                        "		                    AND P1.pn_datreg = M.mi_datreg" & vbCrLf &
                        "		                    AND P1.pn_numreg = M.mi_numreg" & vbCrLf &
                        "		                    AND M.mi_tregiva = 'V'" & vbCrLf &
                        "	inner join LANBERIA_FE_Map_TipiDocumento_Causali on LANBERIA_FE_Map_TipiDocumento_Causali.Causale=p1.pn_causale" & vbCrLf &
                        "	                    " & vbCrLf &
                        "	                     left outer JOIN [dbo].[LANBERIA_FEPA_Fatture] fepa " & vbCrLf &
                        "		                    ON fepa.ie_datreg = P1.pn_datreg" & vbCrLf &
                        "		                    AND fepa.codditt = P1.codditt" & vbCrLf &
                        "		                    AND fepa.ie_numreg = P1.pn_numreg" & vbCrLf &
                        "	                    ) AS P" & vbCrLf &
                        "                    INNER JOIN LANBERIA_FE_Map_TipiDocumento_Causali td ON p.pn_causale = td.Causale" & vbCrLf &
                        "                    LEFT JOIN LANBERIA_FE_TestMag AS F ON P.codditt = F.codditt" & vbCrLf &
                        "	                    AND year(isnull(P.ie_dataScarico, p.pn_datreg)) = f.hh_anno" & vbCrLf &
                        "	                    AND P.pn_numreg = F.hh_numregpn" & vbCrLf &
                        "	                    AND P.pn_datreg = F.hh_datregpn" & vbCrLf &
                        "                    LEFT JOIN LANBERIA_FE_TestMag AS F2 ON P.codditt = F2.codditt" & vbCrLf &
                        "                    and P.pn_tmanno=f2.hh_anno" & vbCrLf &
                        "                    and P.pn_tmtipork=f2.hh_tipork" & vbCrLf &
                        "                    and P.pn_tmnumdoc=f2.hh_numdoc" & vbCrLf &
                        "                    and P.pn_tmserie=f2.hh_serie" & vbCrLf &
                        "                    and f2.hh_xxtipobf>0" & vbCrLf &
                        vbCrLf &
                        "                    JOIN anagra AC ON " & CLN__STD.NTSCStr(contoClienteDitta) & " = AC.an_conto" & vbCrLf &
                        "	                    AND P.codditt = AC.codditt" & vbCrLf &
                        "                    JOIN anagra A ON P.pn_conto = A.an_conto" & vbCrLf &
                        "	                    AND P.codditt = A.codditt" & vbCrLf &
                        "                        AND P.pn_riga=1" & vbCrLf &
                        "                    LEFT JOIN LANBERIA_vw_AnagraExt ext on A.codditt = ext.codditt	" & vbCrLf &
                        "						AND AC.an_conto = ext.hh_conto" & vbCrLf &
                        "                    LEFT JOIN tabcauc TC ON P.pn_causale = TC.tb_codcauc "
                    ' This is an OUTER APPLY, so an entry whose company, year and type have no
                    ' configured numerator stays in the result with NULL Serie and Numeratore.
                    ' P002 looks for those entries, and strSqlIns later drops them.
                    If gestioneNumeratorePNManuale Then
                        strSqlPrimaNota &= "  OUTER APPLY Fnc_LANBERIA_FE_GetNumPrimaNotaTipoDoc_Pn(P.codditt, CASE " & vbCrLf &
                              "			            WHEN td.TipoDocumento  IN ('TD16','TD17','TD18','TD19')" & vbCrLf &
                              "				            THEN YEAR(P.ie_dataScarico)" & vbCrLf &
                              "			            ELSE YEAR(isnull(P.ie_dataScarico, P.pn_datreg))" & vbCrLf &
                              "			            END, td.TipoDocumento) fnc_prinot"
                    End If

                    ' Any search row with the same document key and account blocks the entry,
                    ' whatever its instid, including rows just inserted by the warehouse pass. The
                    ' remaining tests keep entries not yet in the FE TestMag table, with an_tipo
                    ' other than S, a type of TD16–TD19 or TD08, and a register type on the
                    ' causal. An entry also needs a VAT movement on register V, plus either one on
                    ' register A, type TD08, or a line-1 account equal to contoClienteDitta.
                    strSqlPrimaNota &= " Left outer join " & vbCrLf &
                                "                                LANBERIA_FE_Ricerca  with (nolock)   on P.codditt=LANBERIA_FE_Ricerca.codditt" & vbCrLf &
                          "                                and P.pn_tmanno=LANBERIA_FE_Ricerca.tm_anno" & vbCrLf &
                          "                                and P.pn_tmnumdoc=LANBERIA_FE_Ricerca.tm_numdoc" & vbCrLf &
                          "                                and P.pn_tmserie=  LANBERIA_FE_Ricerca.tm_serie" & vbCrLf &
                          "                                and P.pn_tmtipork=  LANBERIA_FE_Ricerca.tm_tipork" & vbCrLf &
                          "                                and P.pn_conto=  LANBERIA_FE_Ricerca.tm_conto" & vbCrLf &
                          vbCrLf &
                          "                            WHERE F.hh_Id_DatiGenerali IS NULL	" & vbCrLf &
                                "                                and F2.hh_Id_DatiGenerali IS NULL" & vbCrLf &
                                "                                and isnull(LANBERIA_FE_Ricerca.tm_anno,0)=0" & vbCrLf &
                          "	                            AND P.codditt = " & CLN__STD.CStrSQL(codditt) & vbCrLf &
                          "	                            AND A.an_tipo <> 'S'" & vbCrLf &
                          "	                            AND td.TipoDocumento IN  ('TD16','TD17','TD18','TD19','TD08') " & vbCrLf &
                          "	                            AND TC.tb_tipreg <> ''" & vbCrLf &
                          "	                            AND EXISTS (" & vbCrLf &
                          "		                                SELECT 1" & vbCrLf &
                          "		                                FROM moviva M" & vbCrLf &
                          "		                                WHERE P.codditt = M.codditt" & vbCrLf &
                          "			                                AND P.pn_datreg = M.mi_datreg" & vbCrLf &
                          "			                                AND P.pn_numreg = M.mi_numreg" & vbCrLf &
                          "			                                AND M.mi_tregiva = 'V')" & vbCrLf &
                          "	                            AND (EXISTS (" & vbCrLf &
                          "			                            SELECT 1" & vbCrLf &
                          "			                            FROM moviva M" & vbCrLf &
                          "			                            WHERE P.codditt = M.codditt" & vbCrLf &
                          "				                            AND P.pn_datreg = M.mi_datreg" & vbCrLf &
                          "				                            AND P.pn_numreg = M.mi_numreg" & vbCrLf &
                          "				                            AND M.mi_tregiva = 'A') or  td.TipoDocumento ='TD08' or  P.pn_conto = " & CLN__STD.NTSCStr(contoClienteDitta) & " )" & vbCrLf &
                          "                                AND P.pn_datreg >= " & CLN__STD.CDataSQL(dtInizioTDPN) & vbCrLf &
                          "                                AND isnull(P.pn_datreg, '') BETWEEN " & CLN__STD.CDataSQL(regDaData) & " And " & CLN__STD.CDataSQL(regAData) & vbCrLf &
                          "                                AND isnull(P.pn_numreg, 0) BETWEEN " & regDaNumero & " And " & regANumero & vbCrLf &
                          "                                AND isnull(P.pn_alfdoc,'') BETWEEN " & CLN__STD.CStrSQL(daSerie) & " AND " & CLN__STD.CStrSQL(aSerie) & vbCrLf &
                          "                                AND isnull(A.an_conto ,0) BETWEEN " & daConto & " AND " & aConto & vbCrLf

                    ' There are 21 columns, and strSqlIns must list its values in the same order;
                    ' A.an_conto, selected as contoCedente, lands in hh_contoCedPrest.
                    strSqlRicerca = "INSERT INTO LANBERIA_FE_Ricerca (" & vbCrLf &
                          "	                    tm_instid" & vbCrLf &
                          "	                    ,codditt" & vbCrLf &
                          "	                    ,tm_tipork" & vbCrLf &
                          "	                    ,tm_anno" & vbCrLf &
                          "	                    ,tm_serie" & vbCrLf &
                          "	                    ,tm_numdoc" & vbCrLf &
                          "	                    ,tm_datdoc" & vbCrLf &
                          "	                    ,tm_Id_BusinessFile" & vbCrLf &
                          "	                    ,tm_conto" & vbCrLf &
                          "	                    ,tm_tipobf" & vbCrLf &
                          "	                    ,tm_note" & vbCrLf &
                          "	                    ,tm_statocod" & vbCrLf &
                          "	                    ,tm_selezionato" & vbCrLf &
                          "	                    ,tm_tipo" & vbCrLf &
                          "	                    ,hh_tipoDoc" & vbCrLf &
                          "	                    ,hh_TD" & vbCrLf &
                          "	                    ,hh_contoCedPrest" & vbCrLf &
                          "	                    ,hh_datreg" & vbCrLf &
                          "	                    ,hh_numreg" & vbCrLf &
                          "	                    ,hh_totaledoc" & vbCrLf &
                          "	                    ,hh_tipodocnc" & vbCrLf &
                          "	                    )"

                    ' Uses the same tm_tipork and tm_anno rules as strSqlPrimaNota: L for Fatt_NC
                    ' F, N for TD08, '£' otherwise. A TD08 entry with Fatt_NC F gets L, because
                    ' the first WHEN wins.
                    strSqlIns = "SELECT DISTINCT " & instid & "  AS IdFatt" & vbCrLf &
                          "	                    ,P.codditt AS codditt" & vbCrLf &
                          "	                    ,CASE WHEN td.Fatt_NC = 'F' THEN 'L' when td.TipoDocumento='TD08' then 'N' ELSE '£' END AS tm_tipork" & vbCrLf &
                          "	                    ,CASE WHEN td.TipoDocumento  IN ('TD16','TD17','TD18','TD19') THEN YEAR(P.ie_dataScarico) ELSE YEAR(isnull(P.ie_dataScarico, P.pn_datreg)) END AS tm_anno"

                    ' Same DENSE_RANK numbering as in strSqlPrimaNota. Here Serie is not wrapped
                    ' in isnull, but the filter added when free numbering is on drops the rows
                    ' where it is NULL.
                    If gestioneNumeratorePNManuale Then
                        strSqlIns &= " ,fnc_prinot.Serie AS tm_serie" &
                                " ,DENSE_RANK() OVER (" & vbCrLf &
                              "		                    ORDER BY P.codditt" & vbCrLf &
                              "			                 " & vbCrLf &
                              "			                    ,CASE " & vbCrLf &
                              "				                    WHEN td.TipoDocumento  IN ('TD16','TD17','TD18','TD19')" & vbCrLf &
                              "					                    THEN YEAR(P.ie_dataScarico)" & vbCrLf &
                              "				                    ELSE YEAR(isnull(P.ie_dataScarico, P.pn_datreg))" & vbCrLf &
                              "				                    END" & vbCrLf &
                              "			                    ,fnc_prinot.Serie" & vbCrLf &
                              "			                    ,fnc_prinot.Numeratore" & vbCrLf &
                              "			                    ,CASE " & vbCrLf &
                              "				                    WHEN td.TipoDocumento  IN ('TD16','TD17','TD18','TD19')" & vbCrLf &
                              "					                    THEN P.ie_dataScarico" & vbCrLf &
                              "				                    ELSE isnull(P.ie_dataScarico, P.pn_datreg)" & vbCrLf &
                              "				                    END" & vbCrLf &
                              "			                    ,AC.an_conto" & vbCrLf &
                              "			                    ,ext.hh_Tipo" & vbCrLf &
                              "			                    ,td.TipoDocumento" & vbCrLf &
                              "			                    ,A.an_conto" & vbCrLf &
                              "			                    ,P.pn_datreg" & vbCrLf &
                              "			                    ,P.pn_numreg" & vbCrLf &
                              "			                    ,CASE WHEN td.TipoDocumento  IN ('TD16','TD17','TD18','TD19') AND TC.tb_segnoiva2 <> '' THEN (" & vbCrLf &
                              "					             --autofatture integrazioni doppio registro iva" & vbCrLf &
                              "                                        SELECT isnull(SUM(pn_importo) + SUM(pn_imponib),0)" & vbCrLf &
                              "					                    FROM prinot pr" & vbCrLf &
                              "					                    INNER JOIN tabciva TI ON Pr.pn_codiva = TI.tb_codciva" & vbCrLf &
                              "						                    AND (" & vbCrLf &
                              "													( TI.tb_revcharge <> 'N' and td.TipoDocumento ='TD16')" & vbCrLf &
                              "												or td.TipoDocumento in ('TD17','TD18','TD19') " & vbCrLf &
                              "												)" & vbCrLf &
                              "					                    WHERE pr.pn_numreg = P.pn_numreg" & vbCrLf &
                              "                                            AND pr.codditt = " & CLN__STD.CStrSQL(codditt) & vbCrLf &
                              "						                    AND pr.pn_datreg = P.pn_datreg" & vbCrLf &
                              "						                    AND (" & vbCrLf &
                              "							                    (" & vbCrLf &
                              "								                    td.Fatt_NC = 'F'" & vbCrLf &
                              "								                    AND pr.pn_darave = 'D'" & vbCrLf &
                              "								                    )" & vbCrLf &
                              "							                    OR (" & vbCrLf &
                              "								                    td.Fatt_NC = 'N'" & vbCrLf &
                              "								                    AND pr.pn_darave = 'A'" & vbCrLf &
                              "								                    )" & vbCrLf &
                              "							                    )" & vbCrLf &
                              "					                    ) " & vbCrLf &
                              "                                --autofatture integrazioni unico registro iva" & vbCrLf &
                              "                                WHEN td.TipoDocumento  IN ('TD16','TD17','TD18','TD19') AND TC.tb_segnoiva2 = '' THEN (" & vbCrLf &
                              "                                        SELECT (isnull(SUM(pn_importo) + SUM(pn_imponib),0))*-1" & vbCrLf &
                              "					                    FROM prinot pr" & vbCrLf &
                              "					                    INNER JOIN tabciva TI ON Pr.pn_codiva = TI.tb_codciva" & vbCrLf &
                              "						                    AND (" & vbCrLf &
                              "													( TI.tb_revcharge <> 'N' and td.TipoDocumento ='TD16')" & vbCrLf &
                              "												or td.TipoDocumento in ('TD17','TD18','TD19') " & vbCrLf &
                              "												)" & vbCrLf &
                              "					                    WHERE pr.pn_numreg = P.pn_numreg" & vbCrLf &
                              "                                            AND pr.codditt = " & CLN__STD.CStrSQL(codditt) & vbCrLf &
                              "						                    AND pr.pn_datreg = P.pn_datreg" & vbCrLf &
                              "						                    AND (" & vbCrLf &
                              "							                    (" & vbCrLf &
                              "								                    td.Fatt_NC = 'F'" & vbCrLf &
                              "								                    AND pr.pn_darave = 'A'" & vbCrLf &
                              "								                    )" & vbCrLf &
                              "							                    OR (" & vbCrLf &
                              "								                    td.Fatt_NC = 'N'" & vbCrLf &
                              "								                    AND pr.pn_darave = 'D'" & vbCrLf &
                              "								                    )" & vbCrLf &
                              "							                    )" & vbCrLf &
                              "					                    ) " & vbCrLf &
                              "                                        ELSE ABS(P.pn_importo) END AS hh_totaledoc" & vbCrLf &
                              "	                    ,td.Fatt_NC AS hh_tipodocnc" & vbCrLf &
                              "		                    ) + fnc_prinot.Numeratore AS tm_numdoc"
                    Else
                        strSqlIns &= vbCrLf & "	,P.pn_alfdoc AS tm_serie" & vbCrLf & _
                                      "," & "P.pn_numdoc" & vbTab & "AS tm_numdoc" & vbCrLf
                    End If

                    strSqlIns &= "	                    ,P.pn_datreg  AS tm_datdoc" & vbCrLf &
                              "	                    ,0 AS tm_Id_BusinessFile" & vbCrLf &
                              "	                    ,AC.an_conto AS tm_conto" & vbCrLf &
                              "	                    ,0 AS tm_tipobf" & vbCrLf &
                              "	                    ,'' AS tm_note" & vbCrLf &
                              "	                    ,'' AS tm_statocod" & vbCrLf &
                              "	                    ,'S' AS tm_selezionato" & vbCrLf &
                              "	                    ,ext.hh_Tipo AS tm_tipo" & vbCrLf &
                              "	                    ,CASE when  td.TipoDocumento  IN ('TD08') THEN 'N' else  '2' END AS hh_tipoDoc " & vbCrLf &
                              "	                    ,td.TipoDocumento AS hh_TD" & vbCrLf &
                              "	                    ,A.an_conto AS contoCedente" & vbCrLf &
                              "	                    ,P.pn_datreg AS hh_datreg" & vbCrLf &
                              "	                    ,P.pn_numreg AS hh_numreg" & vbCrLf &
                              "	                    ,CASE WHEN td.TipoDocumento  IN ('TD16','TD17','TD18','TD19') AND TC.tb_segnoiva2 <> '' THEN (" & vbCrLf &
                              "					             --autofatture integrazioni doppio registro iva" & vbCrLf &
                              "                                        SELECT isnull(SUM(pn_importo) + SUM(pn_imponib),0)" & vbCrLf &
                              "					                    FROM prinot pr" & vbCrLf &
                              "					                    INNER JOIN tabciva TI ON Pr.pn_codiva = TI.tb_codciva" & vbCrLf &
                              "						                    AND (" & vbCrLf &
                              "													( TI.tb_revcharge <> 'N' and td.TipoDocumento ='TD16')" & vbCrLf &
                              "												or td.TipoDocumento in ('TD17','TD18','TD19') " & vbCrLf &
                              "												)" & vbCrLf &
                              "					                    WHERE pr.pn_numreg = P.pn_numreg" & vbCrLf &
                              "                                            AND pr.codditt = " & CLN__STD.CStrSQL(codditt) & vbCrLf &
                              "						                    AND pr.pn_datreg = P.pn_datreg" & vbCrLf &
                              "						                    AND (" & vbCrLf &
                              "							                    (" & vbCrLf &
                              "								                    td.Fatt_NC = 'F'" & vbCrLf &
                              "								                    AND pr.pn_darave = 'D'" & vbCrLf &
                              "								                    )" & vbCrLf &
                              "							                    OR (" & vbCrLf &
                              "								                    td.Fatt_NC = 'N'" & vbCrLf &
                              "								                    AND pr.pn_darave = 'A'" & vbCrLf &
                              "								                    )" & vbCrLf &
                              "							                    )" & vbCrLf &
                              "					                    ) " & vbCrLf &
                              "                                --autofatture integrazioni unico registro iva" & vbCrLf &
                              "                                WHEN td.TipoDocumento  IN ('TD16','TD17','TD18','TD19') AND TC.tb_segnoiva2 = '' THEN (" & vbCrLf &
                              "                                        SELECT (isnull(SUM(pn_importo) + SUM(pn_imponib),0))*-1" & vbCrLf &
                              "					                    FROM prinot pr" & vbCrLf &
                              "					                    INNER JOIN tabciva TI ON Pr.pn_codiva = TI.tb_codciva" & vbCrLf &
                              "						                    AND (" & vbCrLf &
                              "													( TI.tb_revcharge <> 'N' and td.TipoDocumento ='TD16')" & vbCrLf &
                              "												or td.TipoDocumento in ('TD17','TD18','TD19') " & vbCrLf &
                              "												)" & vbCrLf &
                              "					                    WHERE pr.pn_numreg = P.pn_numreg" & vbCrLf &
                              "                                            AND pr.codditt = " & CLN__STD.CStrSQL(codditt) & vbCrLf &
                              "						                    AND pr.pn_datreg = P.pn_datreg" & vbCrLf &
                              "						                    AND (" & vbCrLf &
                              "							                    (" & vbCrLf &
                              "								                    td.Fatt_NC = 'F'" & vbCrLf &
                              "								                    AND pr.pn_darave = 'A'" & vbCrLf &
                              "								                    )" & vbCrLf &
                              "							                    OR (" & vbCrLf &
                              "								                    td.Fatt_NC = 'N'" & vbCrLf &
                              "								                    AND pr.pn_darave = 'D'" & vbCrLf &
                              "								                    )" & vbCrLf &
                              "							                    )" & vbCrLf &
                              "					                    ) " & vbCrLf &
                              "                                        ELSE ABS(P.pn_importo) END AS hh_totaledoc" & vbCrLf &
                              "	                    ,td.Fatt_NC AS hh_tipodocnc" & vbCrLf &
                              "                    FROM (" & vbCrLf &
                              "	                    SELECT P1.*" & vbCrLf &
                              "		                    ,M.mi_alfpro" & vbCrLf &
                              "		                    ,M.mi_numpro" & vbCrLf &
                              "		                    ,isnull(fepa.ie_dataScarico,P1.pn_datreg) as ie_dataScarico" & vbCrLf &
                              "	                    FROM prinot P1" & vbCrLf &
                              "	                    JOIN moviva M " & vbCrLf &
                              "		                    ON P1.codditt = M.codditt" & vbCrLf &
                              "		                    AND P1.pn_datreg = M.mi_datreg" & vbCrLf &
                              "		                    AND P1.pn_numreg = M.mi_numreg" & vbCrLf &
                              "		                    AND M.mi_tregiva = 'V'" & vbCrLf &
                              "                        inner join LANBERIA_FE_Map_TipiDocumento_Causali on LANBERIA_FE_Map_TipiDocumento_Causali.Causale=p1.pn_causale" & vbCrLf &
                              "	                    left outer JOIN [dbo].[LANBERIA_FEPA_Fatture] fepa " & vbCrLf &
                              "		                    ON fepa.ie_datreg = P1.pn_datreg" & vbCrLf &
                              "		                    AND fepa.codditt = P1.codditt" & vbCrLf &
                              "		                    AND fepa.ie_numreg = P1.pn_numreg" & vbCrLf &
                              "	                    ) AS P" & vbCrLf &
                              "                    INNER JOIN LANBERIA_FE_Map_TipiDocumento_Causali td ON p.pn_causale = td.Causale" & vbCrLf &
                              "                    LEFT JOIN LANBERIA_FE_TestMag AS F ON P.codditt = F.codditt" & vbCrLf &
                              "	                    AND year(isnull(P.ie_dataScarico, p.pn_datreg)) = f.hh_anno" & vbCrLf &
                              "	                    AND P.pn_numreg = F.hh_numregpn" & vbCrLf &
                              "	                    AND P.pn_datreg = F.hh_datregpn" & vbCrLf &
                                vbCrLf &
                              "                    LEFT JOIN LANBERIA_FE_TestMag AS F2 ON P.codditt = F2.codditt" & vbCrLf &
                              "                    and P.pn_tmanno=f2.hh_anno" & vbCrLf &
                              "                    and P.pn_tmtipork=f2.hh_tipork" & vbCrLf &
                              "                    and P.pn_tmnumdoc=f2.hh_numdoc" & vbCrLf &
                              "                    and P.pn_tmserie=f2.hh_serie" & vbCrLf &
                              "                    and f2.hh_xxtipobf>0" & vbCrLf &
                        "                    JOIN anagra AC ON " & CLN__STD.NTSCStr(contoClienteDitta) & " = AC.an_conto" & vbCrLf &
                              "	                    AND P.codditt = AC.codditt" & vbCrLf &
                              "                    JOIN anagra A ON P.pn_conto = A.an_conto" & vbCrLf &
                              "	                    AND P.codditt = A.codditt" & vbCrLf &
                              "                        AND P.pn_riga=1" & vbCrLf &
                              "                    LEFT JOIN LANBERIA_vw_AnagraExt ext on A.codditt = ext.codditt	" & vbCrLf &
                              "						AND AC.an_conto = ext.hh_conto" & vbCrLf &
                              "                    LEFT JOIN tabcauc TC ON P.pn_causale = TC.tb_codcauc"

                    ' Unlike strSqlPrimaNota, the year CASE here names only TD16. Because
                    ' P.ie_dataScarico already defaults to pn_datreg, both branches give the same
                    ' year, so the two queries read the same numerator.
                    If gestioneNumeratorePNManuale Then
                        strSqlIns &= "  OUTER APPLY Fnc_LANBERIA_FE_GetNumPrimaNotaTipoDoc_Pn(P.codditt, CASE " & vbCrLf &
                              "			            WHEN td.TipoDocumento = 'TD16'" & vbCrLf &
                              "				            THEN YEAR(P.ie_dataScarico)" & vbCrLf &
                              "			            ELSE YEAR(isnull(P.ie_dataScarico, P.pn_datreg))" & vbCrLf &
                              "			            End, td.TipoDocumento) fnc_prinot" & vbCrLf &
                              "                        "
                    End If
                    ' Leaves out entries already inserted for this instid and entries with a
                    ' LANBERIA_FE_CheckImport row for this instid.
                    strSqlIns &= "  Left  join " & vbCrLf &
                                "                        LANBERIA_FE_Ricerca  with (nolock)  on P.codditt=LANBERIA_FE_Ricerca.codditt" & vbCrLf &
                          "                        and P.pn_tmanno=LANBERIA_FE_Ricerca.tm_anno" & vbCrLf &
                          "                        and P.pn_tmnumdoc=LANBERIA_FE_Ricerca.tm_numdoc" & vbCrLf &
                          "                        and P.pn_tmserie=  LANBERIA_FE_Ricerca.tm_serie" & vbCrLf &
                          "                        and P.pn_tmtipork=  LANBERIA_FE_Ricerca.tm_tipork" & vbCrLf &
                          "                        and P.pn_conto=  LANBERIA_FE_Ricerca.tm_conto" & vbCrLf &
                        "                        and" & vbTab & "LANBERIA_FE_Ricerca.tm_instid=" & instid & vbCrLf &
                        "                    LEFT JOIN LANBERIA_FE_CheckImport WITH (NOLOCK) ON P.codditt = LANBERIA_FE_CheckImport.codditt" & vbCrLf &
                        "	                AND P.pn_tmanno = LANBERIA_FE_CheckImport.ic_anno" & vbCrLf &
                        "	                AND P.pn_tmnumdoc = LANBERIA_FE_CheckImport.ic_numdoc" & vbCrLf &
                        "	                AND P.pn_tmserie = LANBERIA_FE_CheckImport.ic_serie" & vbCrLf &
                        "	                AND P.pn_tmtipork = LANBERIA_FE_CheckImport.ic_tipork" & vbCrLf & _
                        "                    and" & vbTab & "LANBERIA_FE_CheckImport.ic_instid=" & instid & vbCrLf & _
                        vbCrLf &
                        "                    WHERE F.hh_Id_DatiGenerali IS NULL	" & vbCrLf &
                                "                    and F2.hh_Id_DatiGenerali IS NULL" & vbCrLf &
                                "                        and LANBERIA_FE_CheckImport.codditt is null" & vbCrLf &
                                "                        and isnull(LANBERIA_FE_Ricerca.tm_anno,0)=0" & vbCrLf &
                          "	                    AND P.codditt = " & CLN__STD.CStrSQL(codditt) & vbCrLf &
                          "	                    AND A.an_tipo <> 'S'" & vbCrLf &
                          "	                    AND td.TipoDocumento  IN ('TD16','TD17','TD18','TD19','TD08')" & vbCrLf &
                          "	                    AND TC.tb_tipreg <> ''" & vbCrLf &
                          "	                    AND EXISTS (" & vbCrLf &
                          "		                        SELECT 1" & vbCrLf &
                          "		                        FROM moviva M" & vbCrLf &
                          "		                        WHERE P.codditt = M.codditt" & vbCrLf &
                          "			                        AND P.pn_datreg = M.mi_datreg" & vbCrLf &
                          "			                        AND P.pn_numreg = M.mi_numreg" & vbCrLf &
                          "			                        AND M.mi_tregiva = 'V')" & vbCrLf &
                          "	                    AND (EXISTS (" & vbCrLf &
                          "			                    SELECT 1" & vbCrLf &
                          "			                    FROM moviva M" & vbCrLf &
                          "			                    WHERE P.codditt = M.codditt" & vbCrLf &
                          "				                    AND P.pn_datreg = M.mi_datreg" & vbCrLf &
                          "				                    AND P.pn_numreg = M.mi_numreg" & vbCrLf &
                          "				                    AND M.mi_tregiva = 'A')	 or  td.TipoDocumento ='TD08'  or  P.pn_conto = " & CLN__STD.NTSCStr(contoClienteDitta) & " )" & vbCrLf &
                          vbCrLf &
                          vbCrLf &
                          "                        AND (AC.an_conto IS NOT NULL AND ext.hh_tipo IS NOT NULL) "
                    ' With free numbering, entries lacking either a series or a starting number
                    ' are not inserted. P002 looks only for entries where both are NULL, so an
                    ' entry missing just one of them is dropped without a P002 entry.
                    If gestioneNumeratorePNManuale Then
                        strSqlIns &= "                        AND (NOT fnc_prinot.Serie IS NULL AND NOT fnc_prinot.Numeratore IS NULL)"
                    End If
                    ' These are the same date, number, series and account ranges as in
                    ' strSqlPrimaNota, so the P checks and the insert look at the same entries
                    ' apart from the extra joins and filters.
                    strSqlIns &= " AND P.pn_datreg >= " & CLN__STD.CDataSQL(dtInizioTDPN) & vbCrLf &
                                "                            AND isnull(P.pn_datreg, '') BETWEEN " & CLN__STD.CDataSQL(regDaData) & " And " & CLN__STD.CDataSQL(regAData) & vbCrLf &
                              "                            AND isnull(P.pn_numreg, 0) BETWEEN " & regDaNumero & " And " & regANumero & vbCrLf &
                              "                            AND isnull(P.pn_alfdoc,'') BETWEEN " & CLN__STD.CStrSQL(daSerie) & " AND " & CLN__STD.CStrSQL(aSerie) & vbCrLf &
                              "                        AND isnull(A.an_conto ,0) BETWEEN " & daConto & " AND " & aConto & vbCrLf

                    ' anno filters on the registration year, while tm_anno is the receipt year. An
                    ' entry registered early in one year for a document received late in the
                    ' previous year is kept under the registration year but stored with the
                    ' earlier year.
                    If anno <> 0 Then
                        strSqlPrimaNota &= " AND YEAR(P.pn_datreg)=" & anno
                        strSqlIns &= " AND YEAR(P.pn_datreg)=" & anno
                    End If

                    ' P001 covers entries whose company account AC has no ext row. strSqlIns
                    ' requires that row, so these entries are never inserted.
                    strFiltroExt = vbCrLf & " AND ext.hh_tipo IS NULL" & vbCrLf
                    strSql = strSqlPrimaNota & strFiltroExt
                    dtFatt = OpenRecordset(strSql, CLE__APP.DBTIPO.BD, Nothing)

                    If dtFatt.Rows.Count > 0 Then
                        ' Only the first returned row is logged, so each of P001, P002 and P003
                        ' adds at most one entry per call, however many rows match.
                        Dim rFatt = dtFatt.Rows(0)
                        strEscluso = "P001"
                        motivazione = "Documento da Prima Nota con conto Autofattura non censito nei Dati anagrafici Fatturazione Elettronica"

                        If AggiornaDocumentiEsclusiDaImportPrimaNota(instid, oConn, rFatt,
                                                                        strEscluso, motivazione, strReturnError) = False Then
                            If Me.IsInTrans Then
                                AnnullaTrans()
                            End If
                            If oConn.State = ConnectionState.Open Then oConn.Close()
                            strReturnError = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImportPrimaNota" & vbCrLf & strReturnError
                            Throw New SytaVan.NTSException(oApp.Tr(Me, 0, strReturnError))
                        End If
                    End If

                    ' P002 can only run with free numbering, because fnc_prinot exists in the
                    ' query only then.
                    If gestioneNumeratorePNManuale Then
                        ' Verifica il caso di FE con anomalia di tutti i campi a NULL
                        strFiltroNumeratore = vbCrLf & " AND (fnc_prinot.Serie IS NULL AND fnc_prinot.Numeratore IS NULL)" & vbCrLf
                        strSql = strSqlPrimaNota & strFiltroNumeratore
                        dtFatt = OpenRecordset(strSql, CLE__APP.DBTIPO.BD, Nothing)

                        If dtFatt.Rows.Count > 0 Then
                            Dim rFatt = dtFatt.Rows(0)
                            strEscluso = "P002"
                            motivazione = "Documento da prima nota senza numeratore configurato per la serie/anno/tipodocumento nei Codici Fatturazione Elettronica"

                            If AggiornaDocumentiEsclusiDaImportPrimaNota(instid, oConn, rFatt,
                                                                            strEscluso, motivazione, strReturnError) = False Then
                                If Me.IsInTrans Then
                                    AnnullaTrans()
                                End If
                                If oConn.State = ConnectionState.Open Then oConn.Close()
                                strReturnError = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImportPrimaNota" & vbCrLf & strReturnError
                                Throw New SytaVan.NTSException(oApp.Tr(Me, 0, strReturnError))
                            End If
                        End If
                    End If


                    ' P003 covers entries whose receipt date is after pn_ieddatregr or falls in
                    ' another month or year. For example, a receipt on day 20 with pn_ieddatregr
                    ' on day 5 of the same month is logged, while the reverse is not. Since
                    ' P.ie_dataScarico already defaults to pn_datreg, the NULL test fails only
                    ' when both are NULL.
                    strFiltroDataRicezione = vbCrLf &
                        " And " & vbTab & "(P.ie_dataScarico  is not null) and YEAR(isnull(P.ie_dataScarico,'01/01/1900'))>1900" & vbCrLf & vbCrLf &
                        vbTab & "and  " & vbTab & "(" & vbCrLf &
                        vbTab & vbTab & vbTab & "(CAST (isnull(P.ie_dataScarico,P.pn_ieddatregr) AS DATE) >CAST(P.pn_ieddatregr  AS DATE))  " & vbCrLf &
                        vbTab & vbTab & vbTab & "or " & vbCrLf &
                        vbTab & vbTab & vbTab & vbTab & "(YEAR(isnull(P.ie_dataScarico,P.pn_ieddatregr))<>YEAR(pn_ieddatregr))" & vbCrLf &
                        vbTab & vbTab & vbTab & "or (MONTH(isnull(P.ie_dataScarico,P.pn_ieddatregr))<>MONTH(pn_ieddatregr))" & vbCrLf &
                        vbTab & vbTab & vbTab & ")" & vbCrLf & vbCrLf
                    strSql = strSqlPrimaNota & strFiltroDataRicezione
                    dtFatt = OpenRecordset(strSql, CLE__APP.DBTIPO.BD, Nothing)

                    If dtFatt.Rows.Count > 0 Then
                        Dim rFatt = dtFatt.Rows(0)
                        strEscluso = "P003"
                        motivazione = "Documento da prima nota con data registrazione non ricadente nel mese della data ricezione o non coerente."

                        If AggiornaDocumentiEsclusiDaImportPrimaNota(instid, oConn, rFatt,
                                                                        strEscluso, motivazione, strReturnError) = False Then
                            If Me.IsInTrans Then
                                AnnullaTrans()
                            End If
                            If oConn.State = ConnectionState.Open Then oConn.Close()
                            strReturnError = "Si è verificato un errore - Routine: CLDQQCOFE.AggiornaDocumentiEsclusiDaImportPrimaNota" & vbCrLf & strReturnError
                            Throw New SytaVan.NTSException(oApp.Tr(Me, 0, strReturnError))
                        End If
                    End If



                    ' IdFatt holds the same instid on every row, so the ORDER BY does not change
                    ' which rows are inserted.
                    strSql = strSqlRicerca & strSqlIns & " ORDER BY IdFatt ASC"

                    ' Runs after the P checks, so the CheckImport join for this instid already
                    ' sees whatever rows those checks wrote to that table.
                    Execute(strSql, CLE__APP.DBTIPO.BD, oConn)

                End If

            End If
            '
            '--
            '
            If Not ds Is Nothing Then
                ' The old result tables are removed first so that ApriRicerca and ApriScarti can
                ' add fresh ones under the same names; when ds is Nothing, it is passed on as it
                ' is.
                If ds.Tables.Contains(DT_IMPORT_RICERCA) Then ds.Tables.Remove(DT_IMPORT_RICERCA)
                If ds.Tables.Contains(DT_IMPORT_SCARTI) Then ds.Tables.Remove(DT_IMPORT_SCARTI)
            End If
            ' ApriRicerca gets oConn together with the numerator flag and start date read at the
            ' top, so it works with the same settings as the warehouse queries.
            If Not ApriRicerca(instid, ds, oConn, gestioneNumeratorePN, dtInizioNumMagpn) Then
                If Me.IsInTrans Then
                    AnnullaTrans()
                End If
                If oConn.State = ConnectionState.Open Then oConn.Close()
                strReturnError = "Si è verificato un errore - Routine: CLDQQCOFE.ApriRicerca" & vbCrLf & strReturnError
                Throw New SytaVan.NTSException(oApp.Tr(Me, 0, strReturnError))
            End If
            ' ApriScarti receives the warehouse ranges and strRicercaDatiGen, but none of the
            ' registration ranges.
            If Not ApriScarti(instid, codditt, tipoDoc, anno, daSerie, aSerie, daNumero, aNumero, daConto, aConto, daData, aData, strRicercaDatiGen, ds, oConn) Then
                If Me.IsInTrans Then
                    AnnullaTrans()
                End If
                If oConn.State = ConnectionState.Open Then oConn.Close()
                strReturnError = "Si è verificato un errore - Routine: CLDQQCOFE.ApriScarti" & vbCrLf & strReturnError
                Throw New SytaVan.NTSException(oApp.Tr(Me, 0, strReturnError))
            End If

            ' Commits the search rows and every discard entry together; nothing written by this
            ' call is kept before this point.
            ChiudiTrans()
            Return True
        Catch ex As Exception
            ' GestErr reports the exception. No Return follows, so the function yields False, and
            ' instid may already hold the new id.
            CLN__STD.GestErr(ex, Me, "")
        Finally
            ' Runs on every exit, including after Return True; any transaction still open is
            ' rolled back here.
            If Me.IsInTrans Then
                AnnullaTrans()
            End If
            ' oConn is still Nothing when the failure happens before ApriDB, for example while
            ' reading parameters, hence the Nothing test.
            If oConn IsNot Nothing AndAlso oConn.State = ConnectionState.Open Then oConn.Close()
        End Try

    End Function

End Class

' Runs a chain of SQL consistency checks for electronic invoicing and records each anomaly in
' LANBERIA_FE_CheckConsolle under the run key instid. In "CHK" mode it first inserts a row for
' each filtered warehouse document in testmag that has no LANBERIA_FE_TestMag counterpart. In
' "CHK" and "INV" mode it then runs the E102 to E105 updates against the rows held for instid.
' Each update appends its message to cc_Anomalia after a Char(10), so the order of the blocks
' fixes the order of the messages. E102.C and E103.B run only when bModuloCogeAttivo is True, and
' every statement goes through Execute on the company database with the caller's dbConn.
Option Strict Off
Option Explicit On

Imports System.Data.Common

Partial Public Class CLDQQCOFE
    Inherits CLD__BASE

    ''' <summary>
    ''' Returns True once every selected statement has run; a ChekType other than "CHK" or "INV"
    ''' runs nothing and still returns True. The serie, numero, conto and data ranges are inclusive
    ''' BETWEEN bounds, and TipoDoc with the date parameters is read only by the E101 insert. In
    ''' "INV" mode no rows are inserted, so only rows already stored for instid can be flagged.
    ''' </summary>
    Public Overridable Function AnalisiIncongruenze(ByVal ChekType As String, ByVal ditta As String, ByVal anno As Integer, ByVal TipoDoc As String, ByVal daSerie As String, ByVal aSerie As String, _
            ByVal daNumero As Integer, ByVal aNumero As Integer, ByVal daConto As Integer, ByVal aConto As Integer, ByVal daData As Date, ByVal aData As Date, ByVal Stato As String, _
            ByVal StatoDocEasy As String, ByVal TipoCli As String, ByVal bModuloCogeAttivo As Boolean, ByVal instid As Integer, ByRef dbConn As DbConnection) As Boolean

        ' Output buffers for GetParamFE; only strValore is read, and it is reused by each of the
        ' three lookups below.
        Dim strValore As String = "", strDescrizione As String = "", strGruppo As String = ""

        ' strSql is rebuilt from scratch in every block; strAnomalia holds the message text that
        ' the block writes.
        Dim strSql As String, strAnomalia As String
        ' Unlike strAnomalia, these two hold SQL expressions, not text, and are spliced into the
        ' E103 statement without CStrSQL quoting.
        Dim strAnomPN As String, strAnomVoci As String

        ' Holds the single-letter class code ("?", "A" or "P") that the E101 date filter turns
        ' back into hh_tipo comparisons.
        Dim strTipoCliente As String
        ' Lower bounds on TM.tm_datdoc in E101, one for each customer class the SQL distinguishes:
        ' foreign, PA and private.
        Dim InizioFEEstero As Date, InizioFEPA As Date, InizioFEPR As Date

        Try
            'Determino la data di inizio della FE in base al tipo di cliente
            strTipoCliente = TipoCli
            ' Maps the caller's TIPOLOGIA_CLIENTE code to one letter. For example,
            ' TIPOLOGIA_CLIENTE_PUBBLICO_COD gives "A", which later makes the PA branch compare
            ' hh_tipo with 'A' while both private-coded branches compare it with 'X'.
            Select Case strTipoCliente
                ' "All customers" becomes "?", which lets both the 'P' and the 'A' branches of the
                ' date filter keep their real hh_tipo value.
                Case TIPOLOGIA_CLIENTE_TUTTI_COD
                    strTipoCliente = "?"
                Case TIPOLOGIA_CLIENTE_PUBBLICO_COD
                    strTipoCliente = "A"
                Case TIPOLOGIA_CLIENTE_PRIVATO_COD
                    strTipoCliente = "P"
                ' Any code that is not recognised is handled exactly like a private customer.
                Case Else
                    strTipoCliente = "P"
            End Select

            ' Reads the company-wide parameter (year 0); when GetParamFE returns False the
            ' hard-coded fallback in the Else branch is used instead.
            If GetParamFE(ditta, 0, "inizioFEEstero", strValore, strDescrizione, strGruppo) Then
                ' NTSCDate turns the stored parameter text into a Date.
                InizioFEEstero = NTSCDate(strValore)
            Else
                InizioFEEstero = NTSCDate("01/01/2019")
            End If

            ' Reset before the lookup; both branches below overwrite it.
            InizioFEPA = Nothing
            ' Same lookup-or-default pattern as above, for the PA start date.
            If GetParamFE(ditta, 0, "inizioFEPA", strValore, strDescrizione, strGruppo) Then
                InizioFEPA = NTSCDate(strValore)
            Else
                InizioFEPA = NTSCDate("06/06/2014")
            End If

            ' Same reset and lookup for the private-customer start date, which is also used for
            ' customers missing from LANBERIA_vw_AnagraExt.
            InizioFEPR = Nothing
            If GetParamFE(ditta, 0, "inizioFEPR", strValore, strDescrizione, strGruppo) Then
                InizioFEPR = NTSCDate(strValore)
            Else
                InizioFEPR = NTSCDate("01/01/2019")
            End If

            '------
            If ChekType = "CHK" Then
                ' E101 is the only check that creates rows, and it runs only in "CHK" mode.
                strAnomalia = "E101 - Documento non presente in consolle"

                ' Selects each testmag row with no LANBERIA_FE_TestMag match (CFE.codditt is
                ' null). The account is tm_contfatt when the coge flag is on and tm_contfatt<>0,
                ' otherwise tm_conto: with tm_conto 1001 and tm_contfatt 2002 the row gets 2002
                ' only if the module is active. The same CASE drives the anagra join, so the
                ' description matches the account. PAFE gives the 'N' flag to a bolla type used by
                ' one parameter and 'S' when both share a non-zero value; shared values fail the
                ' join and fall back to tm_tipork. With anno = 0 the IIf yields '1', '1'='0' is
                ' false, and every year passes.
                strSql = "" & _
                    "insert into LANBERIA_FE_CheckConsolle " & vbNewLine & _
                    "   (cc_instid,codditt,cc_Anomalia,hh_xxconto,hh_xxconto_des,xx_tipo,hh_tipork,xx_tipork,hh_anno,hh_serie,hh_numdoc,xx_datdoc,hh_xxtotdoc,hh_id_datigenerali,xx_nome_file_orig,xx_stato) " & vbNewLine & _
                    "select " & vbNewLine & _
                    "   " & instid & " as cc_instid " & vbNewLine & _
                    "   ," & CStrSQL(ditta) & " as codditt " & vbNewLine & _
                    "   ," & CStrSQL(strAnomalia) & " as cc_Anomalia " & vbNewLine & _
                    "   ,case when (" & CStrSQL(IIf(bModuloCogeAttivo = True, "1", "0")) & "=" & CStrSQL("1") & " and tm_contfatt<>0) THEN tm_contfatt " & vbNewLine & _
                    "         else tm_conto " & vbNewLine & _
                    "    end as hh_xxconto " & vbNewLine & _
                    "   ,CLI.an_descr1 as hh_xxconto_des " & vbNewLine & _
                    "   ,isnull(CLIU.hh_tipo ,'?') as xx_tipo " & vbNewLine & _
                    "   ,TM.tm_tipork as hh_tipork " & vbNewLine & _
                    "   ,DesTipoDoc.hh_descr as xx_tipork  " & vbNewLine & _
                    "   ,TM.tm_anno as hh_anno " & vbNewLine & _
                    "   ,TM.tm_serie as hh_serie " & vbNewLine & _
                    "   ,TM.tm_numdoc as hh_numdoc " & vbNewLine & _
                    "   ,TM.tm_datdoc as xx_datdoc " & vbNewLine & _
                    "   ,TM.tm_totdoc as hh_xxtotdoc " & vbNewLine & _
                    "   ,0 as hh_id_datigenerali " & vbNewLine & _
                    "   ," & CStrSQL("") & " as xx_nome_file_orig " & vbNewLine & _
                    "   ," & CStrSQL("") & " as xx_stato " & vbNewLine & _
                    "" & vbNewLine & _
                    "-----------------------------" & vbNewLine & _
                    "-- Leggo record di [testmag] " & vbNewLine & _
                    "from testmag TM " & vbNewLine & _
                    "" & vbNewLine & _
                    "-----------------------------------------------------------------" & vbNewLine & _
                    "-- Leggo [LANBERIA_FE_Parametri] per determinare il Tipo Documento" & vbNewLine & _
                    "left join ( " & vbNewLine & _
                    "   select " & vbNewLine & _
                    "       codditt,isnull(hh_valore,0) as hh_tipobf " & vbNewLine & _
                    "		,case when (count(*)=1 OR hh_valore=0) then 'N'	else 'S' end as ValoreDuplicato " & vbNewLine & _
                    "	from [LANBERIA_FE_Parametri] " & vbNewLine & _
                    "	where 1=1 " & vbNewLine & _
                    "	    and codditt=" & CStrSQL(ditta) & " " & vbNewLine & _
                    "		and hh_anno=0 " & vbNewLine & _
                    "	    and hh_gruppo='QQCOFE' " & vbNewLine & _
                    "		and hh_codice in ('tipoBollaFatturaSelfBilling','tipoBollaFatturaAutofattura') " & vbNewLine & _
                    "   group by " & vbNewLine & _
                    "	    codditt,hh_valore " & vbNewLine & _
                    "   union " & vbNewLine & _
                    "	select " & CStrSQL(ditta) & ",'0','N' " & vbNewLine & _
                    "	) PAFE" & vbNewLine & _
                    "on " & vbNewLine & _
                    "   TM.codditt=PAFE.codditt " & vbNewLine & _
                    "	and TM.tm_tipobf=PAFE.hh_tipobf " & vbNewLine & _
                    "	and PAFE.valoreduplicato='N' " & vbNewLine & _
                    "" & vbNewLine & _
                    "---------------------------" & vbNewLine & _
                    "-- Leggo decodifica TipoDoc" & vbNewLine & _
                    "left join LANBERIA_FE_TabTipork DesTipoDoc " & vbNewLine & _
                    "on " & vbNewLine & _
                    "   DesTipoDoc.hh_tipork=" & vbNewLine & _
                    "case " & vbNewLine & _
                    "   when (PAFE.hh_tipobf is null or PAFE.hh_tipobf=0) then TM.tm_tipork" & vbNewLine & _
                    "   when PAFE.hh_tipobf is not null and ValoreDuplicato='N' then PAFE.hh_tipobf " & vbNewLine & _
                    "   when PAFE.hh_tipobf is not null and ValoreDuplicato='S' then '?' " & vbNewLine & _
                    "   else '?' " & vbNewLine & _
                    "end " & vbNewLine & _
                    "" & vbNewLine & _
                    "-------------------------------------------------------------------------" & vbNewLine & _
                    "-- Leggo record di [anagra] collegato al conto fatturazione del documento" & vbNewLine & _
                    "left Join " & vbNewLine & _
                    "       (SELECT NULL AS an_coduffpa, NULL as an_emailpec) AS dummycli " & vbNewLine & _
                    "       CROSS APPLY " & vbNewLine & _
                    "       (select " & vbNewLine & _
                    "           codditt,an_conto,an_persfg,an_pariva,an_codfis,an_tpsogiva,an_descr1," & vbNewLine & _
                    "           ltrim(rtrim(ISNULL(an_coduffpa,''))) as cod_dest," & vbNewLine & _
                    "           Case when an_tpsogiva in ('I','E','R') Then 'S' else 'N' end as sog_estero" & vbNewLine & _
                    "        from anagra" & vbNewLine & _
                    "       ) CLI " & vbNewLine & _
                    "on " & vbNewLine & _
                    "   TM.codditt=CLI.codditt " & vbNewLine & _
                    "   and (" & vbNewLine & _
                    "       CLI.an_conto=" & vbNewLine & _
                    "       case " & vbNewLine & _
                    "           when (" & CStrSQL(IIf(bModuloCogeAttivo = True, "1", "0")) & "=" & CStrSQL("1") & " and tm_contfatt<>0) THEN tm_contfatt " & vbNewLine & _
                    "           else TM.tm_conto " & vbNewLine & _
                    "       end " & vbNewLine & _
                    "       ) " & vbNewLine & _
                    "" & vbNewLine & _
                    "---------------------------------------------------------------------------" & vbNewLine & _
                    "-- Leggo record di AnagraExt con dest.div=0 collegato al conto fatturazione" & vbNewLine & _
                    "left Join " & vbNewLine & _
                    "   LANBERIA_vw_AnagraExt CLIU " & vbNewLine & _
                    "on " & vbNewLine & _
                    "   CLI.codditt = CLIU.codditt " & vbNewLine & _
                    "   and CLI.an_conto=CLIU.hh_conto " & vbNewLine & _
                    "   and CLIU.hh_destdiv=0 " & vbNewLine & _
                    "" & vbNewLine & _
                    "-------------------------------------------------------------------" & vbNewLine & _
                    "-- Controllo esistenza record di consolle Fe collegato al documento" & vbNewLine & _
                    "left Join LANBERIA_FE_TestMag CFE " & vbNewLine & _
                    "on " & vbNewLine & _
                    "   TM.codditt=CFE.codditt" & vbNewLine & _
                    "   and TM.tm_tipork=CFE.hh_tipork " & vbNewLine & _
                    "   and TM.tm_anno=CFE.hh_anno " & vbNewLine & _
                    "   and TM.tm_serie=CFE.hh_serie " & vbNewLine & _
                    "   and TM.tm_numdoc=CFE.hh_numdoc " & vbNewLine & _
                    "" & vbNewLine & _
                    "where " & vbNewLine & _
                    " (hh_xxtipobf is null or hh_xxtipobf>0) and" & _
                    "   CFE.codditt is null " & vbNewLine & _
                    "   and TM.codditt = " & CStrSQL(ditta) & " " & vbNewLine & _
                    "   and TM.tm_anno=" & vbNewLine & _
                    "       case " & vbNewLine & _
                    "           when (" & CStrSQL(IIf(anno = 0, "1", "0")) & "=" & CStrSQL("0") & ") THEN " & anno & " " & vbNewLine & _
                    "           else TM.tm_anno " & vbNewLine & _
                    "       end " & vbNewLine & _
                    "   and TM.tm_serie BETWEEN " & CStrSQL(daSerie) & " and " & CStrSQL(aSerie) & "" & _
                    "   and TM.tm_numdoc BETWEEN " & daNumero & " and " & aNumero & "" & _
                    "   and TM.tm_datdoc BETWEEN " & CDataSQL(daData) & " and " & CDataSQL(aData) & "" & _
                    "   and TM.tm_conto BETWEEN " & daConto & " and " & aConto & " " & vbNewLine & _
                    "   and TM.tm_proforma <> 'S'" & vbNewLine & _
                    "" & vbNewLine & _
                    ""
                ' An explicit TipoDoc is applied with LIKE, so a value containing SQL wildcards
                ' selects several types.
                If TipoDoc <> "%" AndAlso TipoDoc <> "" Then
                    ' CStrSQL quotes the value, so TipoDoc is compared as a pattern and not
                    ' spliced in as SQL.
                    strSql = strSql & _
                        " AND TM.tm_tipork  LIKE  " & CStrSQL(TipoDoc) & vbNewLine
                Else
                    ' With "%" or an empty TipoDoc, only types marked hh_import = 'S' in
                    ' LANBERIA_FE_TabTipork pass, plus documents whose bolla type joined a PAFE
                    ' row.
                    strSql = strSql & _
                        " AND (TM.tm_tipork IN (SELECT hh_tipork FROM LANBERIA_FE_TabTipork where hh_import = 'S') OR isnull(PAFE.hh_tipobf,'') <> '') " & vbNewLine
                End If

                ' A row passes if any one of four branches holds. If the customer's
                ' LANBERIA_vw_AnagraExt row for destination 0 has hh_coddest equal to the seven-X
                ' literal, InizioFEEstero applies. A six-character code other than "000000" uses
                ' InizioFEPA, and any other code uses InizioFEPR. Each branch also requires
                ' hh_tipo to equal 'P' or 'A' when strTipoCliente allows it, otherwise 'X'.
                ' Example: TipoCli private yields 'P', so the PA branch then requires hh_tipo =
                ' 'X'. Customers with no such row pass on InizioFEPR whatever TipoCli is.
                strSql = strSql & _
                    "   -- Applico a TM.tm_datdoc docmag il filtro delle date di inizio FE per i diversi tipi di cliente : PA,PR,Estero" & vbNewLine & _
                    "   AND (" & vbNewLine & _
                    "           -- CASO : cliente estero " & vbNewLine & _
                    "           (" & vbNewLine & _
                    "           CLIU.codditt is not null " & vbNewLine & _
                    "           and CLIU.hh_coddest='XXXXXXX' " & vbNewLine & _
                    "           and CLIU.hh_tipo=" & vbNewLine & _
                    "               case " & vbNewLine & _
                    "                   when (" & CStrSQL((IIf(strTipoCliente = "P" Or strTipoCliente = "?", TIPOLOGIA_CLIENTE_PRIVATO_COD, "X")).ToString) & "=" & CStrSQL(TIPOLOGIA_CLIENTE_PRIVATO_COD) & ") THEN 'P' " & vbNewLine & _
                    "                   else 'X' " & vbNewLine & _
                    "               end " & vbNewLine & _
                    "           and TM.tm_datdoc >= " & CDataSQL(InizioFEEstero) & vbNewLine & _
                    "           )" & vbNewLine & _
                    "           or " & vbNewLine & _
                    "           -- CASO : cliente italia PA " & vbNewLine & _
                    "           (" & vbNewLine & _
                    "           CLIU.codditt is not null " & vbNewLine & _
                    "           and len(CLIU.hh_coddest)=6" & vbNewLine & _
                    "           and CLIU.hh_coddest<>" & CStrSQL("000000") & " " & vbNewLine & _
                    "           and CLIU.hh_tipo=" & vbNewLine & _
                    "               case " & vbNewLine & _
                    "                   when (" & CStrSQL((IIf(strTipoCliente = "A" Or strTipoCliente = "?", TIPOLOGIA_CLIENTE_PUBBLICO_COD, "X")).ToString) & "=" & CStrSQL(TIPOLOGIA_CLIENTE_PUBBLICO_COD) & ") THEN 'A' " & vbNewLine & _
                    "                   else 'X' " & vbNewLine & _
                    "               end " & vbNewLine & _
                    "           and TM.tm_datdoc >= " & CDataSQL(InizioFEPA) & vbNewLine & _
                    "           )" & vbNewLine & _
                    "           or " & vbNewLine & _
                    "           -- CASO : cliente italia PR per esclusione dei casi Estero e PA" & vbNewLine & _
                    "           (" & vbNewLine & _
                    "           CLIU.codditt is not null " & vbNewLine & _
                    "           and CLIU.hh_coddest<>'XXXXXXX' " & vbNewLine & _
                    "           and (" & vbNewLine & _
                    "                   len(CLIU.hh_coddest)<>6" & vbNewLine & _
                    "                   or CLIU.hh_coddest=" & CStrSQL("000000") & " " & vbNewLine & _
                    "               )" & vbNewLine & _
                    "           and CLIU.hh_tipo=" & vbNewLine & _
                    "               case " & vbNewLine & _
                    "                   when (" & CStrSQL((IIf(strTipoCliente = "P" Or strTipoCliente = "?", TIPOLOGIA_CLIENTE_PRIVATO_COD, "X")).ToString) & "=" & CStrSQL(TIPOLOGIA_CLIENTE_PRIVATO_COD) & ") THEN 'P' " & vbNewLine & _
                    "                   else 'X' " & vbNewLine & _
                    "               end " & vbNewLine & _
                    "           and TM.tm_datdoc >= " & CDataSQL(InizioFEPR) & vbNewLine & _
                    "           )" & vbNewLine & _
                    "           or " & vbNewLine & _
                    "           -- CASO : cliente con non censito in AnagraExt per hh_destdiv=0 : viene considerato PR" & vbNewLine & _
                    "           (" & vbNewLine & _
                    "           CLIU.codditt is null " & vbNewLine & _
                    "           and TM.tm_datdoc >= " & CDataSQL(InizioFEPR) & vbNewLine & _
                    "           )" & vbNewLine & _
                    "       )" & vbNewLine & _
                    ""

                ' The insert runs before the updates, so its rows already carry instid when the
                ' blocks below filter on CKC.cc_instid. Because these rows have an empty
                ' xx_nome_file_orig, the E103, E104 and E105 blocks never touch them.
                Execute(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)
            End If

            '-------
            If ChekType = "CHK" Or ChekType = "INV" Then
                ' E102.M marks rows whose key no longer matches any testmag document, limited to
                ' LANBERIA_FE_TestMag rows with hh_xxtipobf > 0.
                strAnomalia = "E102.M - Documento di magazzino inesistente"

                ' The CASE either starts cc_Anomalia or appends to it. For example, a row already
                ' holding the E101 text ends up as that text, then Char(10), then the E102.M text.
                ' The inner join on hh_Id_DatiGenerali limits the check to rows linked to a
                ' consolle record.
                strSql = "" & _
                    "update LANBERIA_FE_CheckConsolle " & vbNewLine & _
                    "set " & vbNewLine & _
                    "   cc_Anomalia = " & vbNewLine & _
                    "   case " & vbNewLine & _
                    "       when isnull(cc_Anomalia,'')='' then " & CStrSQL(strAnomalia) & vbNewLine & _
                    "       else cc_Anomalia + Char(10) + " & CStrSQL(strAnomalia) & vbNewLine & _
                    "   end " & vbNewLine & _
                    "from LANBERIA_FE_CheckConsolle CKC " & vbNewLine & _
                    " inner join LANBERIA_FE_TestMag " & vbNewLine & _
                    "	                  on LANBERIA_FE_TestMag.hh_Id_DatiGenerali=CKC.hh_id_datigenerali " & vbNewLine & _
                    "left Join testmag TM " & vbNewLine & _
                    "on " & vbNewLine & _
                    "   CKC.codditt = TM.codditt " & vbNewLine & _
                    "   and CKC.hh_tipork=TM.tm_tipork " & vbNewLine & _
                    "   and CKC.hh_anno=TM.tm_anno " & vbNewLine & _
                    "   and CKC.hh_serie=TM.tm_serie " & vbNewLine & _
                    "   and CKC.hh_numdoc=TM.tm_numdoc " & vbNewLine & _
                    "where " & vbNewLine & _
                    "   CKC.cc_instid = " & instid & " " & vbNewLine & _
                    "   and TM.codditt is null " & vbNewLine & _
                    "   and LANBERIA_FE_TestMag.hh_xxtipobf>0  " & vbNewLine & _
                    ""

                ' Runs after E101, so a row can collect several messages in the order the blocks
                ' execute.
                Execute(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)
            End If

            '--------
            If (ChekType = "CHK" Or ChekType = "INV") And bModuloCogeAttivo = True Then
                ' Because testmag is inner-joined here, a row whose warehouse document is gone
                ' gets E102.M above but never E102.C; this check needs the document in order to
                ' read tm_datregef and tm_numregef.
                strAnomalia = "E102.C - Registrazione di Prima Nota inesistente"

                ' PN keeps only the lowest pn_riga of each registration of this company, so each
                ' registration is matched by one row. Documents whose bolla type appears in the
                ' self-billing or autofattura parameters are not flagged. Neither are those for
                ' which fnc_LANBERIA_FE_IsAutofatturaOrIntegrazione returns 'S'.
                strSql = "" & _
                    "update LANBERIA_FE_CheckConsolle " & vbNewLine & _
                    "set " & vbNewLine & _
                    "   cc_Anomalia = " & vbNewLine & _
                    "   case " & vbNewLine & _
                    "       when isnull(cc_Anomalia,'')='' then " & CStrSQL(strAnomalia) & vbNewLine & _
                    "       else cc_Anomalia + Char(10) + " & CStrSQL(strAnomalia) & vbNewLine & _
                    "   end " & vbNewLine & _
                    "from LANBERIA_FE_CheckConsolle CKC " & vbNewLine & _
                    "inner Join testmag TM " & vbNewLine & _
                    "on " & vbNewLine & _
                    "   CKC.codditt = TM.codditt " & vbNewLine & _
                    "   and CKC.hh_tipork=TM.tm_tipork " & vbNewLine & _
                    "   and CKC.hh_anno=TM.tm_anno " & vbNewLine & _
                    "   and CKC.hh_serie=TM.tm_serie " & vbNewLine & _
                    "   and CKC.hh_numdoc=TM.tm_numdoc " & vbNewLine & _
                    "----- Escludo dal controllo le fatture di tipo : SelfBilling(TD01) e Autofattura " & vbNewLine & _
                    "left join tabtpbf as bf on TM.codditt = bf.codditt and TM.tm_tipobf = bf.tb_codtpbf " & vbNewLine & _
                    "left join LANBERIA_FE_Parametri as pafe " & vbNewLine & _
                    "on pafe.codditt = bf.codditt And pafe.hh_valore= cast(bf.tb_codtpbf as varchar(15)) " & vbNewLine & _
                    "and pafe.hh_codice in ('tipoBollaFatturaSelfBilling','tipoBollaFatturaAutofattura') " & vbNewLine & _
                    "-----" & vbNewLine & _
                    "left Join " & vbNewLine & _
                    "   ( " & vbNewLine & _
                    "   select * from " & vbNewLine & _
                    "       (select " & vbNewLine & _
                    "       ROW_NUMBER() OVER(PARTITION BY pn_datreg, pn_numreg ORDER BY pn_riga ASC) AS xx_num " & vbNewLine & _
                    "       ,codditt,pn_numreg,pn_datreg,pn_conto,pn_importo " & vbNewLine & _
                    "       from prinot " & vbNewLine & _
                    "       where " & vbNewLine & _
                    "	    codditt=" & CStrSQL(ditta) & ") PRPN " & vbNewLine & _
                    "   where PRPN.xx_num=1 " & vbNewLine & _
                    "   ) PN " & vbNewLine & _
                    "on " & vbNewLine & _
                    "   TM.codditt = PN.codditt " & vbNewLine & _
                    "   and TM.tm_datregef=PN.pn_datreg " & vbNewLine & _
                    "   and TM.tm_numregef=PN.pn_numreg " & vbNewLine & _
                    "where " & vbNewLine & _
                    "   CKC.cc_instid = " & instid & " " & vbNewLine & _
                    "   and PN.codditt is null " & vbNewLine & _
                    "   and pafe.hh_codice is null " & vbNewLine & _
                    "   and dbo.fnc_LANBERIA_FE_IsAutofatturaOrIntegrazione(CKC.codditt,CKC.hh_tipork,CKC.hh_anno, CKC.hh_serie, CKC.hh_numdoc)<>'S'" & vbNewLine & _
                    "" & vbNewLine & _
                    ""

                ' Matching relies on tm_datregef and tm_numregef; a document whose pair points at
                ' no registration of this company is flagged unless one of the two exclusions
                ' applies.
                Execute(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)

            End If

            '--------
            If ChekType = "CHK" Or ChekType = "INV" Then
                ' Already wrapped in SQL quotes, so it is concatenated raw, not through CStrSQL,
                ' as the last branch of the E103 CASE.
                strAnomalia = "            'E103 - Incongruenza su importo documento'"

                ' Used when no prima nota amount is joined. It builds text such as
                ' "Tot.doc.mag.=122.00 , Tot.doc.XML=121.50" from the warehouse total and the XML
                ' summary total.
                strAnomPN = "           'E103 - Incongruenza su importo documento: ' + " & vbNewLine & _
                    "               'Tot.doc.mag.=' + cast(TM.tm_totdoc as varchar(20)) + ' , ' + " & vbNewLine & _
                    "               'Tot.doc.XML=' + cast(DG.ImportoTotaleDocumento as varchar(20))"

                ' Used when a prima nota amount exists; the amount is shown with its sign flipped
                ' for tipork 'N' or '£'. A posted -122.00 on an 'N' document therefore prints as
                ' 122.00, beside the warehouse and XML totals.
                strAnomVoci = "           'E103 - Incongruenza su importo documento: ' + " & vbNewLine & _
                    "               'Tot.doc.mag.=' + cast(TM.tm_totdoc as varchar(20)) + ' , ' + " & vbNewLine & _
                    "               'Tot.Prima.nota=' + " & vbNewLine & _
                    "               case " & vbNewLine & _
                    "                   when (tm_tipork='N' or tm_tipork='£') then cast(PN.pn_importo*-1 As varchar(20)) " & vbNewLine & _
                    "                   else cast(PN.pn_importo As varchar(20)) " & vbNewLine & _
                    "               end + ' , ' + " & vbNewLine & _
                    "               'Tot.doc.XML=' + cast(DG.ImportoTotaleDocumento as varchar(20))"

                ' DG sums ImponibileImporto+Imposta per ID_DatiGenerali from
                ' LANBERIA_FE_DatiRiepilogo. PN keeps the first prinot line per registration, but
                ' only when the coge flag is on. Rows in state 'IMP', without a file name, or of
                ' TipoDocumento TD16 to TD19 are skipped. A row is flagged when round(tm_totdoc,2)
                ' differs from the XML total, or when a joined PN amount (negated for 'N'/'£')
                ' differs from either. Example: tm_totdoc 122.004 and XML 122.00 match; an 'F'
                ' document with PN 120.00 is flagged and gets the strAnomVoci text. With the flag
                ' off only the XML comparison remains, with the strAnomPN text.
                strSql = "" & _
                    "update LANBERIA_FE_CheckConsolle " & vbNewLine & _
                    "set " & vbNewLine & _
                    "   cc_Anomalia = " & vbNewLine & _
                    "   case " & vbNewLine & _
                    "       when isnull(cc_Anomalia,'')<>'' then cc_Anomalia + Char(10) " & vbNewLine & _
                    "       else '' " & vbNewLine & _
                    "   end + " & vbNewLine & _
                    "   case " & vbNewLine & _
                    "       when isnull(PN.pn_importo,'')='' then " & vbNewLine & _
                    strAnomPN & vbNewLine & _
                    "       when not isnull(PN.pn_importo,'')='' then " & vbNewLine & _
                    strAnomVoci & vbNewLine & _
                    "       else cc_Anomalia + Char(10) + " & vbNewLine & _
                    strAnomalia & vbNewLine & _
                    "   end " & vbNewLine & _
                    "from LANBERIA_FE_CheckConsolle CKC " & vbNewLine & _
                    "inner Join " & vbNewLine & _
                    "   (select codditt,tm_tipork,tm_anno,tm_serie,tm_numdoc,tm_totdoc,tm_numregef,tm_datregef from testmag) TM " & vbNewLine & _
                    "on " & vbNewLine & _
                    "   CKC.codditt = TM.codditt " & vbNewLine & _
                    "   and CKC.hh_tipork=TM.tm_tipork " & vbNewLine & _
                    "   and CKC.hh_anno=TM.tm_anno " & vbNewLine & _
                    "   and CKC.hh_serie=TM.tm_serie " & vbNewLine & _
                    "   and CKC.hh_numdoc=TM.tm_numdoc " & vbNewLine & _
                    "   and CKC.xx_stato<>'IMP' " & vbNewLine & _
                    "inner Join " & vbNewLine & _
                    "   (" & vbNewLine & _
                    "   select " & vbNewLine & _
                    "       ID_DatiGenerali,SUM(ImponibileImporto+Imposta) as ImportoTotaleDocumento " & vbNewLine & _
                    "   from LANBERIA_FE_DatiRiepilogo " & vbNewLine & _
                    "   group by ID_DatiGenerali " & vbNewLine & _
                    "   ) DG " & vbNewLine & _
                    "on " & vbNewLine & _
                    "   CKC.hh_id_datigenerali = DG.ID_DatiGenerali " & vbNewLine & _
                    "left Join " & vbNewLine & _
                    "   ( " & vbNewLine & _
                    "   select * from " & vbNewLine & _
                    "       (select " & vbNewLine & _
                    "       ROW_NUMBER() OVER(PARTITION BY pn_datreg, pn_numreg ORDER BY pn_riga ASC) AS xx_num " & vbNewLine & _
                    "       ,codditt,pn_numreg,pn_datreg,pn_conto,pn_importo " & vbNewLine & _
                    "       from prinot " & vbNewLine & _
                    "       where " & vbNewLine & _
                    "	    codditt=" & CStrSQL(ditta) & ") PRPN " & vbNewLine & _
                    "   where PRPN.xx_num=1 " & vbNewLine & _
                    "   and " & CStrSQL(IIf(bModuloCogeAttivo = True, "1", "0")) & "=" & CStrSQL("1") & vbNewLine & _
                    "   ) PN " & vbNewLine & _
                    "on " & vbNewLine & _
                    "   TM.codditt = PN.codditt " & vbNewLine & _
                    "   and TM.tm_datregef=PN.pn_datreg " & vbNewLine & _
                    "   and TM.tm_numregef=PN.pn_numreg " & vbNewLine & _
                    "	inner  join  LANBERIA_FE_DatiGenerali On " & vbNewLine & _
                    "                    	LANBERIA_FE_DatiGenerali.ID_DatiGenerali = CKC.hh_id_datigenerali" & vbNewLine & _
                    "where " & vbNewLine & _
                    "   CKC.cc_instid = " & instid & " " & vbNewLine & _
                    "    AND LANBERIA_FE_DatiGenerali.TipoDocumento not in ('TD16','TD17','TD18','TD19') " & vbNewLine & _
                    "   and CKC.xx_nome_file_orig Is Not null" & vbNewLine & _
                    "   and CKC.xx_nome_file_orig<>'' " & vbNewLine & _
                    "   and (" & vbNewLine & _
                    "       1=2 " & vbNewLine & _
                    "       or round(TM.tm_totdoc,2)<>isnull(DG.ImportoTotaleDocumento,0) " & vbNewLine & _
                    "       or (" & vbNewLine & _
                    "           PN.pn_importo is not null " & vbNewLine & _
                    "           and " & vbNewLine & _
                    "           case " & vbNewLine & _
                    "               when (tm_tipork='N' or tm_tipork='£') and round(isnull(PN.pn_importo,0),2)*-1<>round(TM.tm_totdoc,2) then 1" & vbNewLine & _
                    "               when (tm_tipork<>'N' and tm_tipork<>'£') and round(isnull(PN.pn_importo,0),2)<>round(TM.tm_totdoc,2) then 1" & vbNewLine & _
                    "               else 0" & vbNewLine & _
                    "           end = 1" & vbNewLine & _
                    "           ) " & vbNewLine & _
                    "       or (" & vbNewLine & _
                    "           PN.pn_importo is not null " & vbNewLine & _
                    "           and " & vbNewLine & _
                    "           case " & vbNewLine & _
                    "               when (tm_tipork='N' or tm_tipork='£') and round(isnull(PN.pn_importo,0),2)*-1<>DG.ImportoTotaleDocumento then 1" & vbNewLine & _
                    "               when (tm_tipork<>'N' and tm_tipork<>'£') and round(isnull(PN.pn_importo,0),2)<>DG.ImportoTotaleDocumento then 1" & vbNewLine & _
                    "               else 0" & vbNewLine & _
                    "           end = 1" & vbNewLine & _
                    "           ) " & vbNewLine & _
                    "       )" & vbNewLine & _
                    "" & vbNewLine & _
                    ""

                ' Runs after E102, so the amount message is appended beneath any missing-document
                ' messages already present.
                Execute(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)
            End If

            '----E103.B - Documento con totali castelletti iva del magazzino diversi da quelli di prima nota------
            If (ChekType = "CHK" Or ChekType = "INV") And bModuloCogeAttivo = True Then
                ' E103.B covers exactly the TipoDocumento values TD17, TD18 and TD19 that E103
                ' excludes, and like E102.C it runs only when the coge flag is on.
                strAnomalia = "E103.B - Documento con totali castelletti iva del magazzino diversi da quelli di prima nota "
                ' Fnc_LANBERIA_FE_CHECK_DOCMAG_PRINOT is OUTER APPLYed to each row, and the row is
                ' flagged only when the function returns a row (FUNZ.codditt is not null). If
                ' hh_xxtipobf > 0, the function gets the warehouse document key with a null date
                ' and 0 number. Otherwise it gets an empty key with hh_datregpn and hh_numregpn.
                ' Unlike E103 and E104, there is no filter on state or file name here.
                strSql = "" & _
                    "update LANBERIA_FE_CheckConsolle " & vbNewLine & _
                    "set " & vbNewLine & _
                    "   cc_Anomalia = " & vbNewLine & _
                    "   case " & vbNewLine & _
                    "       when isnull(cc_Anomalia,'')='' then " & CStrSQL(strAnomalia) & vbNewLine & _
                    "       else cc_Anomalia + Char(10) + " & CStrSQL(strAnomalia) & vbNewLine & _
                    "   end " & vbNewLine & _
                    "from LANBERIA_FE_CheckConsolle CKC " & vbNewLine & _
                    "inner join LANBERIA_FE_TestMag " & vbNewLine & _
                    "	                  on LANBERIA_FE_TestMag.hh_Id_DatiGenerali=CKC.hh_id_datigenerali" & vbNewLine & _
                    "	                inner join  LANBERIA_FE_DatiGenerali on LANBERIA_FE_DatiGenerali.ID_DatiGenerali =LANBERIA_FE_TestMag.hh_Id_DatiGenerali" & vbNewLine & _
                    "	                OUTER APPLY dbo.Fnc_LANBERIA_FE_CHECK_DOCMAG_PRINOT" & vbNewLine & _
                    "	                (LANBERIA_FE_TestMag.codditt," & vbNewLine & _
                    "	                CASE  when LANBERIA_FE_TestMag.hh_xxtipobf>0 then 	LANBERIA_FE_TestMag.hh_tipork else '' end," & vbNewLine & _
                    "	                CASE  when LANBERIA_FE_TestMag.hh_xxtipobf>0 then 	LANBERIA_FE_TestMag.hh_anno else 0 end," & vbNewLine & _
                    "	                CASE  when LANBERIA_FE_TestMag.hh_xxtipobf>0 then 	LANBERIA_FE_TestMag.hh_serie else '' end," & vbNewLine & _
                    "	                CASE  when LANBERIA_FE_TestMag.hh_xxtipobf>0 then 	LANBERIA_FE_TestMag.hh_numdoc else 0 end," & vbNewLine & _
                    "	                CASE  when LANBERIA_FE_TestMag.hh_xxtipobf>0 then 	null else  LANBERIA_FE_TestMag.hh_datregpn  end," & vbNewLine & _
                    "	                CASE  when LANBERIA_FE_TestMag.hh_xxtipobf>0 then 	0 else LANBERIA_FE_TestMag.hh_numregpn  end," & vbNewLine & _
                    "	                LANBERIA_FE_DatiGenerali.TipoDocumento,'S') as FUNZ" & vbNewLine & _
                    "" & vbNewLine & _
                    "                where LANBERIA_FE_DatiGenerali.TipoDocumento in ('td17','td18','td19')" & vbNewLine & _
                    "                and  FUNZ.codditt is not null   and  CKC.cc_instid = " & instid & " " & vbNewLine
                ' Executed before E104, so the castelletti message precedes the modification
                ' message on the same row.
                Execute(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)
            End If


            '-------
            If ChekType = "CHK" Or ChekType = "INV" Then
                ' E104 flags rows whose warehouse document changed after the XML file was
                ' produced, by comparing tm_ultagg with hh_datacreazione.
                strAnomalia = "E104 - Il documento di magazzino è stato modificato dopo la generazione del file FE XML"

                ' The comparison is strict: a document updated at 10:05 against a file created at
                ' 10:00 is flagged, while equal timestamps are not. Rows in state 'IMP' or without
                ' a file name are skipped, and CKC.codditt = CFE.codditt keeps the consolle link
                ' within the same company.
                strSql = "" & _
                    "update LANBERIA_FE_CheckConsolle " & vbNewLine & _
                    "set " & vbNewLine & _
                    "   cc_Anomalia = " & vbNewLine & _
                    "   case " & vbNewLine & _
                    "       when isnull(cc_Anomalia,'')='' then " & CStrSQL(strAnomalia) & vbNewLine & _
                    "       else cc_Anomalia + Char(10) + " & CStrSQL(strAnomalia) & vbNewLine & _
                    "   end " & vbNewLine & _
                    "from LANBERIA_FE_CheckConsolle CKC " & vbNewLine & _
                    "inner Join testmag TM " & vbNewLine & _
                    "on " & vbNewLine & _
                    "   CKC.codditt = TM.codditt " & vbNewLine & _
                    "   and CKC.hh_tipork=TM.tm_tipork " & vbNewLine & _
                    "   and CKC.hh_anno=TM.tm_anno " & vbNewLine & _
                    "   and CKC.hh_serie=TM.tm_serie " & vbNewLine & _
                    "   and CKC.hh_numdoc=TM.tm_numdoc " & vbNewLine & _
                    "   and CKC.xx_stato<>'IMP' " & vbNewLine & _
                    "inner Join LANBERIA_FE_TestMag CFE " & vbNewLine & _
                    "on " & vbNewLine & _
                    " CKC.hh_id_datigenerali = CFE.hh_Id_DatiGenerali " & vbNewLine & _
                    "where " & vbNewLine & _
                    "   CKC.cc_instid = " & instid & " " & vbNewLine & _
                    "   and CKC.codditt=CFE.codditt" & vbNewLine & _
                    "   and CKC.xx_nome_file_orig Is Not null" & vbNewLine & _
                    "   and CKC.xx_nome_file_orig<>''" & vbNewLine & _
                    "   and TM.tm_ultagg > CFE.hh_datacreazione" & vbNewLine & _
                    "" & vbNewLine & _
                    ""

                ' Runs before E105, so that message, if any, is appended after this one.
                Execute(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)
            End If

            '-------
            'E105 - Data documento non coerente con la data di scarico. La data del documento deve ricadere nel mese di ricezione della fattura emessa dal fornitore
            If ChekType = "CHK" Or ChekType = "INV" Then
                ' fepa is joined only when hh_xxtipobf > 0 and uses the warehouse document's
                ' tm_datregef and tm_numregef. fepaPN is joined only when hh_xxtipobf = 0 and uses
                ' the consolle row's hh_datregpn and hh_numregpn, so at most one of the two can
                ' match a given row.
                strAnomalia = "E105 - Data documento non coerente con la data di scarico. La data del documento deve ricadere nel mese di ricezione della fattura emessa dal fornitore"

                ' {0} and {1} receive the quoted message and {2} receives instid. A download date
                ' that is null or falls no later than year 1900 never flags. Otherwise the row is
                ' flagged when the download date is after hh_xxdatdocxml or falls in another year
                ' or month. Example with an XML date on the 10th: a download on the 5th of that
                ' month passes, the 12th of that month is flagged as later, and the 5th of the
                ' next month is flagged for the month. Style 105 makes convert read text as
                ' dd-mm-yyyy.
                strSql = String.Format("UPDATE LANBERIA_FE_CheckConsolle
                    SET cc_Anomalia = Case When isnull(cc_Anomalia,'')='' 
                                        then {0}
                                        else cc_Anomalia + Char(10) + {1}
                                        end
                    FROM LANBERIA_FE_CheckConsolle CKC
                    INNER JOIN LANBERIA_FE_TestMag CFE ON CKC.codditt = CFE.codditt
	                    AND CKC.hh_tipork = CFE.hh_tipork
	                    AND CKC.hh_anno = CFE.hh_anno
	                    AND CKC.hh_serie = CFE.hh_serie
	                    AND CKC.hh_numdoc = CFE.hh_numdoc
	                    AND CKC.hh_id_datigenerali = CFE.hh_Id_DatiGenerali
                    LEFT JOIN testmag TM ON CFE.codditt = TM.codditt
	                    AND CFE.hh_tipork = TM.tm_tipork
	                    AND CFE.hh_anno = TM.tm_anno
	                    AND CFE.hh_serie = TM.tm_serie
	                    AND CFE.hh_numdoc = TM.tm_numdoc
                    LEFT JOIN LANBERIA_FEPA_Fatture fepa ON fepa.codditt = CFE.codditt
	                    AND CFE.hh_xxtipobf > 0
	                    AND fepa.ie_datreg = TM.tm_datregef
	                    AND fepa.ie_numreg = TM.tm_numregef
                    LEFT JOIN LANBERIA_FEPA_Fatture fepaPN ON fepaPN.codditt = CFE.codditt
	                    AND CFE.hh_xxtipobf = 0
	                    AND fepaPN.ie_datreg = CFE.hh_datregpn
	                    AND fepaPN.ie_numreg = CFE.hh_numregpn
                    WHERE (
		                    (
			                    fepa.ie_dataScarico IS NOT NULL
			                    AND YEAR(isnull(fepa.ie_dataScarico, '01/01/1900')) > 1900
			                    AND (
				                    convert(DATE, isnull(fepa.ie_dataScarico, hh_xxdatdocxml), 105) > convert(DATE, hh_xxdatdocxml, 105)
				                    OR (YEAR(isnull(fepa.ie_dataScarico, hh_xxdatdocxml)) <> YEAR(hh_xxdatdocxml))
				                    OR (MONTH(isnull(fepa.ie_dataScarico, hh_xxdatdocxml)) <> MONTH(hh_xxdatdocxml))
				                    )
			                    )
		                    OR (
			                    fepaPN.ie_dataScarico IS NOT NULL
			                    AND YEAR(isnull(fepaPN.ie_dataScarico, '01/01/1900')) > 1900
			                    AND (
				                    convert(DATE, isnull(fepaPN.ie_dataScarico, hh_xxdatdocxml), 105) > convert(DATE, hh_xxdatdocxml, 105)
				                    OR (YEAR(isnull(fepaPN.ie_dataScarico, hh_xxdatdocxml)) <> YEAR(hh_xxdatdocxml))
				                    OR (MONTH(isnull(fepaPN.ie_dataScarico, hh_xxdatdocxml)) <> MONTH(hh_xxdatdocxml))
				                    )
			                    )
		                    )
	                    AND CKC.cc_instid = {2}
	                    AND CKC.codditt = CFE.codditt
	                    AND CKC.xx_nome_file_orig IS NOT NULL
	                    AND CKC.xx_nome_file_orig <> ''", CStrSQL(strAnomalia), CStrSQL(strAnomalia), instid)
                ' Last check of the chain; after it every anomaly for this run is in cc_Anomalia.
                Execute(strSql, CLE__APP.DBTIPO.DBAZI, dbConn)
            End If

            ' Reached only if no statement threw, including the case where ChekType selected no
            ' block.
            Return True

        Catch ex As Exception
            ' The exception is handed to GestErr and execution falls out of the function without a
            ' Return, so the caller receives False, the Boolean default.
            GestErr(ex, Me, "")
        End Try
    End Function


End Class

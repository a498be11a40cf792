' Reads and updates data for electronic-invoice handling: testmag document headers with payment
' terms and a self-billing flag, a document's accounting registration number, the stamp-duty
' amount check, provider status lists, and the list of documents rejected by an import run. Every
' method returns a Boolean success flag and hands its results back through ByRef parameters; most
' of them send exceptions to GestErr. The import-reject methods run each statement on the caller's
' DbConnection, so they share the caller's transaction. The two Aggiorna methods ask
' ImportCheckGiaEsiste whether a reject row exists, then either insert it or append a reason.
' ApriScarti then adds the remaining rejects as E099 and loads every reject of the run into
' DT_IMPORT_SCARTI.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.Common

Partial Public Class CLDQQCOFE
    Inherits CLD__BASE


#Region "Metodi base derivanti dalla superclasse CLD__BASE"
#End Region

#Region "MyRegion "

#End Region
#Region "Documento"
    ''' <summary>
    ''' Sets hh_Id_BusinessFile to 0 on every LANBERIA_FE_TestMag row with this hh_Id_DatiGenerali,
    ''' not on a single document. It returns True even when no row matches, and False only after an
    ''' exception has gone to GestErr.
    ''' </summary>
    Public Overridable Function EliminaRiferimentoABF(ByVal idDatiGenerali As Integer) As Boolean
        ' ret is set to True only after Execute returns, so a failed update leaves it at its
        ' default of False.
        Dim ret As Boolean
        Dim strSQL As String = ""
        Dim strChk As String = ""
        Try
            ' The id goes through NTSCInt and is concatenated as a number with no quotes.
            strSQL = "UPDATE LANBERIA_FE_TestMag SET hh_Id_BusinessFile = 0 WHERE hh_Id_DatiGenerali = " & NTSCInt(idDatiGenerali)
            Execute(strSQL)
            ret = True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Loads the testmag header that matches all five key values into dttDocumento, together with
    ''' its payment-terms columns, and adds an autofattura column. The column is 'S' when the
    ''' document's bill type matches the tipoBollaFatturaSelfBilling parameter or when the SQL
    ''' function reports self-billing or integration; otherwise it is 'N'. Returns True even when no
    ''' document matches, so callers must check the row count.
    ''' </summary>
    Public Overridable Function GetDocumento(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByRef dttDocumento As DataTable) As Boolean
        Dim Ret As Boolean
        Dim strSQL As String = ""
        Dim strChk As String = ""

        Try
            ' All joins are LEFT joins, so the header is returned even with no bill type,
            ' parameter or payment term; pg columns are then null. The parameter join compares
            ' hh_valore with the bill type code cast to varchar(15). Example: bill type 7 matches
            ' only a row whose hh_valore is the text '7'.
            strSQL = "select F.*, pg.*, " _
                & "CASE WHEN " _
                & " (pafe.hh_valore Is Not null " _
                & " OR dbo.fnc_LANBERIA_FE_IsAutofatturaOrIntegrazione(F.codditt, F. tm_tipork, F.tm_anno, F.tm_serie, F.tm_numdoc)='S' " _
                & " ) THEN 'S' ELSE 'N' end as autofattura " _
                & " from testmag F  " _
                & "  Left Join tabtpbf AS bf" _
                & " ON F.codditt = bf.codditt And F.tm_tipobf = bf.tb_codtpbf" _
                & "    Left Join LANBERIA_FE_Parametri As pafe" _
                & "        On pafe.codditt = bf.codditt" _
                & " And pafe.hh_valore= cast(bf.tb_codtpbf as varchar(15))" _
                & "        And pafe.hh_codice in ('tipoBollaFatturaSelfBilling')" _
                & "    LEFT JOIN tabpaga AS pg" _
                & " ON F.tm_codpaga= pg.tb_codpaga" _
                & " WHERE F.codditt = " & CStrSQL(codditt) _
                & " AND F.tm_anno = " & anno _
                & " AND F.tm_tipork = " & CStrSQL(tipork) _
                & " AND F.tm_serie = " & CStrSQL(serie) _
                & " AND F.tm_numdoc = " & numero
            OpenRecordset(strSQL)
            ' dttDocumento is replaced by the recordset's table, so whatever table the caller
            ' passed in is not filled in place.
            dttDocumento = OpenRecordset(strSQL)

            ret = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try

        Return ret
    End Function


    ''' <summary>
    ''' Finds the accounting registration linked to a document. It keeps only rows with a non-null
    ''' tm_datregef and a tm_numregef above 0. When none exist, NumReg and DataReg keep the values
    ''' the caller passed in, and the method still returns True. The caller cannot tell "not
    ''' registered" from "found" unless it preset them.
    ''' </summary>
    Public Overridable Function GetPrimaNotaDaDocumento(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByRef DataReg As DateTime, ByRef NumReg As Integer) As Boolean
        Dim Ret As Boolean ' tb deve avere una sola riga 
        Dim strSQL As String = ""
        Dim dttDocumento As DataTable

        Try
            ' DISTINCT collapses identical pairs. If several different pairs remained, row 0 would
            ' be taken in whatever order the database returns.
            strSQL = "select distinct isnull( tm_numregef,0) as tm_numregef, tm_datregef " _
                & " from testmag  " _
                & " WHERE codditt = " & CStrSQL(codditt) _
                & " AND tm_anno = " & anno _
                & " AND tm_tipork = " & CStrSQL(tipork) _
                & " AND tm_serie = " & CStrSQL(serie) _
                & " AND tm_numdoc = " & numero _
                & " And  tm_datregef is not null and isnull( tm_numregef,0)>0"
            dttDocumento = OpenRecordset(strSQL)
            ' Example: tm_numregef null with a date set is turned into 0 by isnull, fails the > 0
            ' test and is excluded, so no values are written.
            If dttDocumento.Rows.Count > 0 Then
                NumReg = NTSCInt(dttDocumento.Rows(0)("tm_numregef"))
                DataReg = NTSCDate(dttDocumento.Rows(0)("tm_datregef"))
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me)
            Return False
        End Try
    End Function

#End Region

#Region "DT__TAB"
    ''' <summary>
    ''' Sets isPresente to True only when the first row of tabbotr has tb_impftes above 0. A null
    ''' amount becomes 0 through isnull and counts as absent. On an exception it returns False
    ''' without calling GestErr, and isPresente stays False.
    ''' </summary>
    Public Overridable Function CheckTabellaBolli(ByRef isPresente As Boolean) As Boolean
        Dim ret As Boolean
        Dim sql As String = ""
        Dim dt As DataTable = New DataTable

        ' Reset before the Try, so an empty table or a failed query both report False to the
        ' caller.
        isPresente = False

        Try
            sql = "select isnull(tb_impftes ,0) as imp from tabbotr"
            dt = OpenRecordset(sql)
            If dt.Rows.Count > 0 Then
                ' No ORDER BY is used, so with several tabbotr rows only the first one the
                ' database returns is tested.
                If NTSCDec(dt.Rows(0)("imp")) > 0 Then
                    isPresente = True
                End If
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the status rows for one provider, or for every provider when provider is "tutti",
    ''' ordered by hh_ordine. Returns False only after GestErr has handled an exception.
    ''' </summary>
    Public Overridable Function GetStatiInvioProvider(ByVal provider As String, ByRef dttStati As DataTable) As Boolean
        Dim ret As Boolean
        Dim strSQL As String = ""
        Try
            ' The placeholder table is overwritten at the OpenRecordset assignment below, so only
            ' the query result reaches the caller.
            If dttStati Is Nothing Then dttStati = New DataTable
            strSQL = "select * from LANBERIA_FE_StatiProvider "
            ' The comparison uses ToLower, so "Tutti" and "TUTTI" also skip the filter.
            If Not provider.ToLower = "tutti" Then strSQL &= " where hh_provider = " & CStrSQL(provider)
            strSQL &= " Order by hh_ordine"
            dttStati = OpenRecordset(strSQL)
            ret = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try

        Return ret
    End Function

#End Region

#Region "ELABORAZIONE IMPORT (le transazioni avvengono dentro UIFattureSAIELBUSF)"


    ''' <summary>
    ''' Records one rejected document for import run instid in LANBERIA_FE_CheckImport. If the
    ''' document is already recorded, the new reason is appended; otherwise a row is built from
    ''' testmag. It runs on the caller's dbConn, so it joins the caller's transaction. strSql
    ''' returns the statement chosen.
    ''' </summary>
    Public Overridable Function AggiornaDocumentiEsclusiDaImport(ByVal instid As Integer, ByRef dbConn As DbConnection, ByVal drDocEscluso As DataRow, ByVal strCodScarto As String, ByVal strDesScarto As String, ByRef strSql As String) As Boolean
        ' Stays False on every failure path, including the early return when the existence check
        ' fails.
        Dim ret As Boolean
        Dim strTipo As String = ""
        Dim InsertDocumentoEscluso As String = ""
        Dim UpdateDocumentoEscluso As String = ""
        Dim strWhere As String = ""
        Dim docExist As Boolean = False

        Try
            ' verificare se il docmag esiste gia in filemagbi o errorefamag
            If Not ImportCheckGiaEsiste(instid, dbConn, drDocEscluso, docExist) Then
                Return False
            End If
            strTipo = "I"
            If docExist = True Then strTipo = "U"

            ' Builds one reject row from testmag. The document type comes from a nested query.
            ' When the bill type matches no self-billing parameter (or is 0), TipoXML is
            ' tm_tipork. When it matches a parameter value listed once, TipoXML is that value;
            ' when the value is listed more than once, it is 'INDEFINITO'. TipoXML is then looked
            ' up in TabTipork for its description, or falls back to 'INDEFINITO'.
            InsertDocumentoEscluso = "insert into [LANBERIA_FE_CheckImport] " _
                & vbCrLf & "select " _
                & vbCrLf & "  " & instid & " as ic_instid " _
                & vbCrLf & "   ,TM.codditt as codditt,TM.tm_tipork as ic_tipork,TM.tm_anno as ic_anno,TM.tm_serie as ic_serie,TM.tm_numdoc as ic_numdoc " _
                & vbCrLf & "	,TM.tm_datdoc as ic_datdoc,TM.TM_tipobf as ic_tipobf " _
                & vbCrLf & "   ,case when FeTipiDoc.hh_tipork is not null then FeTipiDoc.hh_descr else 'INDEFINITO' end as ic_tipodoc " _
                & vbCrLf & "	,TM.tm_conto as ic_conto,CLI.an_descr1 as ic_RagSoc " _
                & vbCrLf & "   ," & CStrSQL(strCodScarto & " - " & strDesScarto) & " as ic_ScartoDesc " _
                & vbCrLf & "from " _
                & vbCrLf & "	[TESTMAG] TM " _
                & vbCrLf & "inner join ( " _
                & vbCrLf & "	select " _
                & vbCrLf & "       TM2.codditt,TM2.tm_tipork,TM2.tm_anno,TM2.tm_serie,TM2.tm_numdoc " _
                & vbCrLf & "		,case " _
                & vbCrLf & "			when (PAFE.hh_tipobf is null or PAFE.hh_tipobf=0) then TM2.tm_tipork " _
                & vbCrLf & "			when PAFE.hh_tipobf is not null and ValoreDuplicato='N' then PAFE.hh_tipobf " _
                & vbCrLf & "			when PAFE.hh_tipobf is not null and ValoreDuplicato='S' then 'INDEFINITO' " _
                & vbCrLf & "			else 'ERROR' " _
                & vbCrLf & "		end as TipoXML " _
                & vbCrLf & "	from " _
                & vbCrLf & "		[TESTMAG] TM2 " _
                & vbCrLf & "	left join ( " _
                & vbCrLf & "		select " _
                & vbCrLf & "		    codditt,isnull(hh_valore,0) as hh_tipobf " _
                & vbCrLf & "			,case when (count(*)=1 OR hh_valore=0) then 'N'	else 'S' end as ValoreDuplicato " _
                & vbCrLf & "		from [LANBERIA_FE_Parametri] " _
                & vbCrLf & "	    where 1=1 " _
                & vbCrLf & "			and codditt=" & CStrSQL(drDocEscluso("codditt")) & " " _
                & vbCrLf & "			and hh_anno=0 " _
                & vbCrLf & "	        and hh_gruppo='QQCOFE' " _
                & vbCrLf & "		    and hh_codice in ('tipoBollaFatturaSelfBilling') " _
                & vbCrLf & "	        group by codditt,hh_valore " _
                & vbCrLf & "		union " _
                & vbCrLf & "		select " & CStrSQL(drDocEscluso("codditt")) & ",'0','N' " _
                & vbCrLf & "		) PAFE" _
                & vbCrLf & "	on " _
                & vbCrLf & "	    TM2.codditt=PAFE.codditt " _
                & vbCrLf & "	    and TM2.tm_tipobf=PAFE.hh_tipobf " _
                & vbCrLf & "   where 1=1 " _
                & vbCrLf & "       and TM2.codditt=" & CStrSQL(drDocEscluso("codditt")) & " " _
                & vbCrLf & "       and TM2.tm_tipork=" & CStrSQL(drDocEscluso("tm_tipork")) & " " _
                & vbCrLf & "       and TM2.tm_anno=" & drDocEscluso("tm_anno").ToString & " " _
                & vbCrLf & "       and TM2.tm_serie=" & CStrSQL(drDocEscluso("tm_serie")) & " " _
                & vbCrLf & "       and TM2.tm_numdoc=" & drDocEscluso("tm_numdoc").ToString & " " _
                & vbCrLf & "	) DocXmlType " _
                & vbCrLf & "on " _
                & vbCrLf & "	tm.codditt=DocXmlType.codditt " _
                & vbCrLf & "	and tm.tm_tipork=DocXmlType.tm_tipork " _
                & vbCrLf & "	and tm.tm_anno=DocXmlType.tm_anno " _
                & vbCrLf & "	and tm.tm_serie=DocXmlType.tm_serie " _
                & vbCrLf & "	and tm.tm_numdoc=DocXmlType.tm_numdoc " _
                & vbCrLf & "left join " _
                & vbCrLf & "	[LANBERIA_FE_TabTipork] FeTipiDoc " _
                & vbCrLf & "on " _
                & vbCrLf & "	DocXmlType.TipoXML=FeTipiDoc.hh_tipork " _
                & vbCrLf & "left join " _
                & vbCrLf & "	[anagra] CLI " _
                & vbCrLf & "on " _
                & vbCrLf & "	TM.codditt=CLI.codditt " _
                & vbCrLf & "	and TM.tm_conto=CLI.an_conto " _
                & vbCrLf & "where 1=1 " _
                & vbCrLf & "   and TM.codditt=" & CStrSQL(drDocEscluso("codditt")) & " " _
                & vbCrLf & "   and TM.tm_tipork=" & CStrSQL(drDocEscluso("tm_tipork")) & " " _
                & vbCrLf & "   and TM.tm_anno=" & drDocEscluso("tm_anno").ToString & " " _
                & vbCrLf & "   and TM.tm_serie=" & CStrSQL(drDocEscluso("tm_serie")) & " " _
                & vbCrLf & "   and TM.tm_numdoc=" & NTSCStr(drDocEscluso("tm_numdoc")) & " " _
                & vbCrLf
            If InsertDocumentoEscluso Is Nothing Then InsertDocumentoEscluso = ""

            ' Appends the new reason after a line feed (Char(10)). Example: an existing "A - x"
            ' plus code B and description y becomes "A - x", line feed, "B - y"; a null or empty
            ' value is replaced by "B - y".
            UpdateDocumentoEscluso = "update [LANBERIA_FE_CheckImport] " _
                & vbCrLf & "set " _
                & vbCrLf & "   ic_ScartoDesc = " _
                & vbCrLf & "   case " _
                & vbCrLf & "       when isnull(ic_ScartoDesc,'')='' then " & CStrSQL(strCodScarto & " - " & strDesScarto) _
                & vbCrLf & "       else ic_ScartoDesc + Char(10) + " & CStrSQL(strCodScarto & " - " & strDesScarto) _
                & vbCrLf & "   end " _
                & vbCrLf & "where 1=1 " _
                & vbCrLf & "   and ic_instid=" & instid & " " _
                & vbCrLf & "   and codditt=" & CStrSQL(drDocEscluso("codditt")) & " " _
                & vbCrLf & "   and ic_tipork=" & CStrSQL(drDocEscluso("tm_tipork")) & " " _
                & vbCrLf & "   and ic_anno=" & drDocEscluso("tm_anno").ToString & " " _
                & vbCrLf & "   and ic_serie=" & CStrSQL(drDocEscluso("tm_serie")) & " " _
                & vbCrLf & "   and ic_numdoc=" & NTSCStr(drDocEscluso("tm_numdoc")) _
                & " "

            ' strSql is assigned before Execute, so the caller receives the chosen statement even
            ' when execution throws.
            strSql = InsertDocumentoEscluso
            If strTipo = "U" Then
                strSql = UpdateDocumentoEscluso
            End If

            ' Runs on the caller's dbConn, so the row becomes visible only within that
            ' connection's transaction until the caller commits.
            Execute(strSql, , dbConn)
            ret = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Records a reject that has no warehouse document key. It blanks the key fields, so the reject
    ''' row is keyed only by run and company, with ic_tipodoc 2 and the date from tm_datdoc. The
    ''' reason text and the insert-or-append logic match AggiornaDocumentiEsclusiDaImport.
    ''' </summary>
    Public Overridable Function AggiornaDocumentiEsclusiDaImportPrimaNota(ByVal instid As Integer, ByRef dbConn As DbConnection, ByVal drDocEscluso As DataRow, ByVal strCodScarto As String, ByVal strDesScarto As String, ByRef strSql As String) As Boolean
        Dim ret As Boolean
        Dim strTipo As String = ""
        Dim InsertDocumentoEscluso As String = ""
        Dim UpdateDocumentoEscluso As String = ""
        Dim strWhere As String = ""
        Dim docExist As Boolean = False
        Try
            ' These assignments change the caller's DataRow, so after the call it no longer holds
            ' its original type, year, series or number. The blank key is also what
            ' ImportCheckGiaEsiste receives.
            drDocEscluso("tm_tipork") = ""
            drDocEscluso("tm_anno") = 0
            drDocEscluso("tm_serie") = ""
            drDocEscluso("tm_numdoc") = 0
            ' verificare se il docmag esiste gia in filemagbi o errorefamag
            If Not ImportCheckGiaEsiste(instid, dbConn, drDocEscluso, docExist) Then
                Return False
            End If
            strTipo = "I"
            If docExist = True Then strTipo = "U"

            ' The SELECT has no FROM, so it yields exactly one row. Its values are positional and
            ' must follow the column order of the CheckImport table.
            InsertDocumentoEscluso = "INSERT INTO [LANBERIA_FE_CheckImport]
                SELECT DISTINCT " & instid & " AS ic_instid ," & CStrSQL(drDocEscluso("codditt")) & " AS codditt , '' as  ic_tipork , 0 as  ic_anno , '' as ic_serie, 0 as ic_numdoc ," & CDataSQL(NTSCDate(drDocEscluso("tm_datdoc"))) & " AS ic_datdoc ,0 As ic_tipobf ,2 as ic_tipodoc,0 as ic_conto   , '' as ic_RagSoc," & CStrSQL(strCodScarto & " - " & strDesScarto) & " as ic_ScartoDesc"

            ' The WHERE clause matches the blank key, so when a row already exists, every such
            ' reject for this run and company appends its reason to that one row.
            UpdateDocumentoEscluso = "update [LANBERIA_FE_CheckImport]
                    set
                       ic_ScartoDesc =
                       case
                           when isnull(ic_ScartoDesc,'')='' then " & CStrSQL(strCodScarto & " - " & strDesScarto) & "
                           else ic_ScartoDesc + Char(10) + " & CStrSQL(strCodScarto & " - " & strDesScarto) & "
                       end
                    where 1=1
                       and ic_instid=" & instid & " 
                       and codditt=" & CStrSQL(drDocEscluso("codditt")) & "
                       and ic_tipork=" & CStrSQL(drDocEscluso("tm_tipork")) & "
                       and ic_anno=" & drDocEscluso("tm_anno").ToString() & "
                       and ic_serie=" & CStrSQL(drDocEscluso("tm_serie")) & "
                       and ic_numdoc=" & NTSCInt(drDocEscluso("tm_numdoc"))
            strSql = InsertDocumentoEscluso
            If strTipo = "U" Then
                strSql = UpdateDocumentoEscluso
            End If

            ' Executed on dbConn, inside the caller's transaction.
            Execute(strSql, , dbConn)
            ret = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Rebuilds the rejected list for run instid in three steps on dbConn. First it removes rejects
    ''' that are now present in LANBERIA_FE_Ricerca. Then it inserts as E099 every document in the
    ''' ranges and in the new-numbering date filter that is neither imported, nor already rejected,
    ''' nor already in LANBERIA_FE_TestMag.
    ''' Finally it loads the run's rejects into ds. Running it again on the same run adds no
    ''' duplicates.
    ''' </summary>
    Public Overridable Function ApriScarti(ByVal instid As Integer, ByVal codditt As String, ByVal TipoDoc As String, ByVal anno As Integer, ByVal DaSerie As String, ByVal ASerie As String _
                                           , ByVal DaNumero As Integer, ByVal ANumero As Integer, ByVal DaConto As Integer _
                                           , ByVal AConto As Integer, ByVal DaData As DateTime, ByVal AData As DateTime _
                                           , ByVal sqlSelectNuovaNumerazione As String, ByRef ds As DataSet _
                                           , ByRef dbConn As DbConnection) As Boolean
        Dim ret As Boolean
        Dim strSQL As String = ""
        Dim strTB As String = ""
        Dim strValuta As String = ""
        Dim strCambio As String = ""
        Dim ValoriDefault As String = ""
        Try
            ' The caller's filter refers to f.tm_datdoc, but here testmag is aliased TM.
            ' String.Replace is case-sensitive, so an upper-case "F.tm_datdoc" would not be
            ' rewritten.
            sqlSelectNuovaNumerazione = sqlSelectNuovaNumerazione.Replace("f.tm_datdoc", "TM.tm_datdoc")

            ' Each start date is read from the year-0 FE parameters; when GetParamFE returns
            ' False, a fixed default is parsed by NTSCDate instead.
            Dim strDataInizioFEEstero As Date
            If GetParamFE(codditt, 0, "inizioFEEstero", strTB, strValuta, strCambio) Then
                strDataInizioFEEstero = NTSCDate(strTB)
            Else
                strDataInizioFEEstero = NTSCDate("01/01/2019")
            End If

            Dim strDataInizioFEPA As Date = Date.MinValue
            If GetParamFE(codditt, 0, "inizioFEPA", strTB, strValuta, strCambio) Then
                strDataInizioFEPA = NTSCDate(strTB)
            Else
                strDataInizioFEPA = NTSCDate("06/06/2014")
            End If

            Dim strDataInizioFEPR As Date = Date.MinValue
            If GetParamFE(codditt, 0, "inizioFEPR", strTB, strValuta, strCambio) Then
                strDataInizioFEPR = NTSCDate(strTB)
            Else
                strDataInizioFEPR = NTSCDate("01/01/2019")
            End If

            ' Runs before the insert. Rejects of this run whose document now appears in the
            ' Ricerca table with tm_tipobf above 0 are removed, while the anti-join below keeps
            ' imported documents from being re-added.
            strSQL = "delete I " _
                 & vbCrLf & "from " _
                 & vbCrLf & "   [LANBERIA_FE_CheckImport] I " _
                 & vbCrLf & "inner join " _
                 & vbCrLf & "   [LANBERIA_FE_Ricerca] R " _
                 & vbCrLf & "on " _
                 & vbCrLf & "	I.ic_instid=R.tm_instid " _
                 & vbCrLf & "	and I.codditt=R.codditt " _
                 & vbCrLf & "	and I.ic_tipork=R.tm_tipork " _
                 & vbCrLf & "	and I.ic_anno=R.tm_anno " _
                 & vbCrLf & "	and I.ic_serie=R.tm_serie " _
                 & vbCrLf & "	and I.ic_numdoc=R.tm_numdoc " _
                 & vbCrLf & "   and tm_tipobf>0 " _
                 & vbCrLf & "where " _
                 & vbCrLf & "   I.ic_instid=" & instid

            Execute(strSQL, , dbConn)

            ' DocMag.* is inserted without a column list, so its column order must match
            ' LANBERIA_FE_CheckImport.
            strSQL = "insert into [LANBERIA_FE_CheckImport] " _
                 & vbCrLf & "select " _
                 & vbCrLf & "   DocMag.* " _
                 & vbCrLf & "from ( " _
                 & vbCrLf & "	select " _
                 & vbCrLf & "       " & instid & " as ic_instid " _
                 & vbCrLf & "       ,TM.codditt as codditt, TM.tm_tipork as ic_tipork, TM.tm_anno as ic_anno, TM.tm_serie as ic_serie,TM.tm_numdoc as ic_numdoc,TM.tm_datdoc as ic_datdoc, "

            ' ic_tipodoc cases: no self-billing bill type and a document type outside the listed
            ' TD codes gives tm_tipork. A bill type matching a parameter value listed once gives
            ' '1', and one listed more than once gives 'INDEFINITO'. No self-billing bill type
            ' with a document type among the listed TD codes gives '2'.
            strSQL &= " TM.tm_tipobf as ic_tipobf " _
                 & vbCrLf & "       ,case " _
                 & vbCrLf & "		    when ( (PAFE.hh_tipobf Is NULL Or PAFE.hh_tipobf=0) And   feAuto.AutofatturaTD20<>'S') then TM.tm_tipork " _
                 & vbCrLf & "			when PAFE.hh_tipobf is not null and ValoreDuplicato='N' then '1' " _
                 & vbCrLf & "			when PAFE.hh_tipobf is not null and ValoreDuplicato='S' then 'INDEFINITO' " _
                 & vbCrLf & "           WHEN ( (PAFE.hh_tipobf IS NULL or PAFE.hh_tipobf=0)  and   feAuto.AutofatturaTD20='S') then '2' " _
                 & vbCrLf & "			else 'ERROR' " _
                 & vbCrLf & "		end as ic_tipodoc " _
                 & vbCrLf & "	    ,TM.tm_conto as ic_conto,CLI.an_descr1 as ic_RagSoc " _
                 & vbCrLf & "       ," & CStrSQL("E099:Documento escluso dall'importazione per altro tipo di errore") & " as ic_ScartoDesc " _
                 & vbCrLf & "	from " _
                 & vbCrLf & "		[TESTMAG] TM" _
                 & vbCrLf & "	left join ( " _
                 & vbCrLf & "		select " _
                 & vbCrLf & "           codditt,isnull(hh_valore,0) as hh_tipobf " _
                 & vbCrLf & "			,case when (count(*)=1 OR hh_valore=0) then 'N'	else 'S' end as ValoreDuplicato " _
                 & vbCrLf & "		from [LANBERIA_FE_Parametri] " _
                 & vbCrLf & "	    where 1=1 " _
                 & vbCrLf & "			and codditt=" & CStrSQL(codditt) & " " _
                 & vbCrLf & "			and hh_anno=0 " _
                 & vbCrLf & "	        and hh_gruppo='QQCOFE' " _
                 & vbCrLf & "		    and hh_codice in ('tipoBollaFatturaSelfBilling') " _
                 & vbCrLf & "	    group by " _
                 & vbCrLf & "	        codditt,hh_valore " _
                 & vbCrLf & "		union " _
                 & vbCrLf & "		select " & CStrSQL(codditt) & ",'0','N' " _
                 & vbCrLf & "		) PAFE" _
                 & vbCrLf & "	on " _
                 & vbCrLf & "	    TM.codditt=PAFE.codditt " _
                 & vbCrLf & "	    and TM.tm_tipobf=PAFE.hh_tipobf " _
                 & vbCrLf & "   left join " _
                 & vbCrLf & "       (SELECT NULL AS an_coduffpa, NULL as an_emailpec) AS dummycli " _
                 & vbCrLf & "       CROSS APPLY " _
                 & vbCrLf & "       (select " _
                 & vbCrLf & "           codditt,an_conto,an_persfg,an_pariva,an_codfis,an_tpsogiva,an_descr1," &
                 vbCrLf & "           ltrim(rtrim(ISNULL(an_coduffpa,''))) as cod_dest," &
                 vbCrLf & "           Case when an_tpsogiva in ('I','E','R') Then 'S' else 'N' end as sog_estero" &
                 vbCrLf & "        from anagra" &
                 vbCrLf & "       ) CLI " _
                 & vbCrLf & "   on " _
                 & vbCrLf & "	    TM.codditt=CLI.codditt " _
                 & vbCrLf & "       --and TM.tm_conto=CLI.an_conto " _
                 & vbCrLf & "       And (" _
                 & vbCrLf & "           CLI.an_conto=" _
                 & vbCrLf & "           case " _
                 & vbCrLf & "               when (TM.tm_contfatt<>0) THEN TM.tm_contfatt " _
                 & vbCrLf & "               else TM.tm_conto " _
                 & vbCrLf & "               end " _
                 & vbCrLf & "           ) " _
              & vbCrLf & "  cross apply( " _
& vbCrLf & " Select Case  " _
& vbCrLf & "   when hh_tipo_documento ='TD20' or hh_tipo_documento ='TD22' or hh_tipo_documento ='TD23' or hh_tipo_documento ='TD21' or hh_tipo_documento ='TD16' or hh_tipo_documento ='TD17' or hh_tipo_documento ='TD18' or hh_tipo_documento ='TD19'    then 'S'" &
vbCrLf & " Else" &
vbCrLf & "    'N'" &
vbCrLf & " End  As  AutofatturaTD20" &
vbCrLf & ",case" &
vbCrLf & "				WHEN " &
vbCrLf & "					 hh_tipo_documento = 'TD16'" &
vbCrLf & "					OR hh_tipo_documento = 'TD17'" &
vbCrLf & "					OR hh_tipo_documento = 'TD18'" &
vbCrLf & "					OR hh_tipo_documento = 'TD19'" &
vbCrLf & "					THEN 'S'" &
vbCrLf & "				ELSE 'N'" &
vbCrLf & "				END AS 				AutofatturaTD16td19  From [dbo].[fnc_LANBERIA_FE_GetTipoDocumento](TM.codditt, TM.tm_tipork, TM.tm_anno, TM.tm_serie, TM.tm_numdoc)" &
vbCrLf & " )as feAuto" &
vbCrLf & "   where 1=1" &
vbCrLf & "       And TM.codditt = " & CStrSQL(codditt) &
vbCrLf & "       And TM.tm_proforma <> 'S' " & vbCrLf

            ' An anno of 0 or less leaves out the year condition, so every year within the date
            ' range is considered.
            If anno > 0 Then
                strSQL &= "       and TM.tm_anno=" & anno & vbCrLf
            End If

            ' BETWEEN bounds are inclusive, and reversed bounds (for example DaNumero above
            ' ANumero) select nothing. The start-date filter that follows uses three customer
            ' classes. Foreign customers use the foreign start date. Domestic customers with a
            ' six-character code other than "000000" use the PA date. Other domestic customers use
            ' the PR date. Example: code "ABC123" uses the PA date, while an empty code uses the
            ' PR date. A document with no matching anagra row has a null sog_estero, fails all
            ' three branches and is excluded.
            strSQL &= "       and TM.tm_serie between " & CStrSQL(DaSerie) & " and " & CStrSQL(ASerie) & " " _
                & vbCrLf & "       and TM.tm_numdoc between " & DaNumero & " and " & ANumero & " " _
                & vbCrLf & "       and TM.tm_conto between " & DaConto & " and " & AConto & " " _
                & vbCrLf & "       and TM.tm_datdoc between " & CDataSQL(DaData) & " and " & CDataSQL(AData) & " " _
                & vbCrLf
            'Fix 3.5.5.b (10/02/2021): estensione di controllo sulle date di inizio per i documenti italiani/esteri comprendendo anche il settore PPA
            'Aggiunti controlli di data (a seconda se Italia/estero, PA o Privato/consumatore finale) sulla SELECT di import.
            strSQL = strSQL &
                "	    -- Applico a TM.tm_datdoc docmag il filtro delle date di inizio FE per i diversi tipi di cliente : PA,PR,Estero" &
                vbCrLf & "       AND (" &
                vbCrLf & "               (" &
                vbCrLf & "			    -- CASO : cliente estero " &
                vbCrLf & "               CLI.sog_estero='S' " &
                vbCrLf & "               and TM.tm_datdoc >= " & CDataSQL(strDataInizioFEEstero) &
                vbCrLf & "               )" &
                vbCrLf & "               or " &
                vbCrLf & "               (" &
                vbCrLf & "			    -- CASO : cliente italia PA " &
                vbCrLf & "               len(CLI.cod_dest)=6" &
                vbCrLf & "               and CLI.cod_dest<>" & CStrSQL("000000") & " " &
                vbCrLf & "               and CLI.sog_estero='N'" &
                vbCrLf & "               and TM.tm_datdoc >= " & CDataSQL(strDataInizioFEPA) &
                vbCrLf & "               )" &
                vbCrLf & "               or " &
                vbCrLf & "               (" &
                vbCrLf & "			    -- CASO : cliente italia PR " &
                vbCrLf & "                   (" &
                vbCrLf & "                       len(CLI.cod_dest)<>6" &
                vbCrLf & "                       or CLI.cod_dest=" & CStrSQL("000000") & " " &
                vbCrLf & "                   )" &
                vbCrLf & "                   and CLI.sog_estero='N'" &
                vbCrLf & "                   and TM.tm_datdoc >= " & CDataSQL(strDataInizioFEPR) &
                vbCrLf & "               )" &
                vbCrLf & "           )" &
                vbCrLf
            ' The caller's new-numbering date filter, on the TM alias.
            strSQL &= sqlSelectNuovaNumerazione & vbCrLf

            ' Three LEFT joins are used as anti-joins, finished by the IS NULL tests below. The IC
            ' join is what prevents duplicate rejects when the method runs again on the same run.
            strSQL = strSQL &
                "   ) DocMag" &
                vbCrLf & "left join " &
                vbCrLf & "  (select * from [LANBERIA_FE_Ricerca] where tm_instid=" & instid & ") IMP " &
                vbCrLf & "on " &
                vbCrLf & "   DocMag.codditt=IMP.codditt " &
                vbCrLf & "   and DocMag.ic_tipork=IMP.tm_tipork " &
                vbCrLf & "   and DocMag.ic_anno=IMP.tm_anno " &
                vbCrLf & "   and DocMag.ic_serie=IMP.tm_serie " &
                vbCrLf & "   and DocMag.ic_numdoc=IMP.tm_numdoc " &
                vbCrLf & "left join " &
                vbCrLf & "  (select * from [LANBERIA_FE_CheckImport] where ic_instid=" & instid & ") IC " &
                vbCrLf & "on " &
                vbCrLf & "   DocMag.codditt=IC.codditt " &
                vbCrLf & "   and DocMag.ic_tipork=IC.ic_tipork " &
                vbCrLf & "   and DocMag.ic_anno=IC.ic_anno " &
                vbCrLf & "   and DocMag.ic_serie=IC.ic_serie " &
                vbCrLf & "   and DocMag.ic_numdoc=IC.ic_numdoc " &
                vbCrLf & "left join " &
                vbCrLf & "  [LANBERIA_FE_TestMag] FeCons " &
                vbCrLf & "on " &
                vbCrLf & "   DocMag.codditt=FeCons.codditt " &
                vbCrLf & "   and DocMag.ic_tipork=FeCons.hh_tipork " &
                vbCrLf & "   and DocMag.ic_anno=FeCons.hh_anno " &
                vbCrLf & "   and DocMag.ic_serie=FeCons.hh_serie " &
                vbCrLf & "   and DocMag.ic_numdoc=FeCons.hh_numdoc " &
                vbCrLf & " cross apply dbo.fnc_LANBERIA_FE_GetTipoDocumento (DocMag.codditt,DocMag.ic_tipork,    DocMag.ic_anno, DocMag.ic_serie, DocMag.ic_numdoc) tipoDocumento" &
                vbCrLf & "where 1=1 " &
                vbCrLf
            ' "%" is a sentinel for every type listed in LANBERIA_FE_TabTipork, not a LIKE pattern.
            If Not TipoDoc = "%" Then
                ' ic_tipodoc holds tm_tipork, '1', '2', 'INDEFINITO' or 'ERROR'. With "%", only
                ' values present in TabTipork survive, so 'INDEFINITO' and 'ERROR' rows are kept
                ' only if that table lists them.
                strSQL = strSQL & "   and docmag.ic_tipodoc = " & CStrSQL(TipoDoc) & vbCrLf
            Else
                strSQL = strSQL & "   and docmag.ic_tipodoc in (SELECT hh_tipork FROM LANBERIA_FE_TabTipork) " & vbCrLf
            End If
            ' A document is inserted only when it is not imported in this run, not already
            ' rejected in this run and not already in the TestMag table.
            strSQL = strSQL &
                "   and IMP.codditt is null " &
                vbCrLf & "   and IC.codditt is null" &
                vbCrLf & "   and FeCons.codditt is null" &
                vbCrLf

            Execute(strSQL, , dbConn)

            ' Sorting by year, then number, then date, series and type lists rejects of the same
            ' number across series together.
            strSQL = "select " _
                        & vbCrLf & "   S.* " _
                        & vbCrLf & "from " _
                        & vbCrLf & "   LANBERIA_FE_CheckImport S " _
                        & vbCrLf & "where " _
                        & vbCrLf & "   S.ic_instid=" & instid _
                        & vbCrLf & "order by " _
                        & vbCrLf & "   ic_anno,ic_numdoc,ic_datdoc,ic_serie,ic_tipork"
            ' Loaded on dbConn, so the table includes the uncommitted rows written above in the
            ' caller's transaction.
            OpenRecordset(strSQL, CLE__APP.DBTIPO.DBAZI, DT_IMPORT_SCARTI, ds, dbConn)

            ' Reached only when all three statements and the load succeed; any exception leaves
            ' ret False after GestErr.
            ret = True
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
        Return ret
    End Function
#End Region

End Class

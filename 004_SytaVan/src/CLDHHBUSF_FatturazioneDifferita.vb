' Runs SQL lookups over document headers (testmag), document lines (movmag), accounting entries
' (prinot, moviva), the LANBERIA_FEPA_Fatture invoice records and a few other tables, and returns
' DataTables or flags to the caller. Invoice headers come from FattDiff_GetListaFatture.
' FattDiff_GetListaDdtCollegati then finds the testmag documents whose
' tm_annfat/tm_tiporkfat/tm_alffat/tm_numfat columns point at one of those headers. That result
' feeds FattDiff_GetArticoli, _GetCommesse, _GetCentri and _GetOrdini, which each collect distinct
' movmag values for those documents. EscludiTipiAutofattura does not query for output rows; it
' deletes rows from a DataTable the caller already holds. Failures are wrapped in an NTSException
' built by GestError, except in FattElettrPassive_GetListaAllegati, which returns False instead.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Math
Imports System.Data.SqlClient
Imports SytaVan.CLN__RIF
Imports SytaVan.CLN_DOCTESTURL

Imports Microsoft.VisualBasic

Partial Public Class CLDHHBUSF
    Inherits CLD__BASE

    ''' <summary>
    ''' Looks up ie_Id_DatiGenerali by invoice name and SDI id, and hands back the result through
    ''' dtTemp. Any exception is swallowed and yields False, and dtTemp keeps whatever it held
    ''' before if the failure happens before the assignment.
    ''' </summary>
    Public Overridable Function FattElettrPassive_GetListaAllegati(ByVal strNomeFattura As String, ByVal strIdSdi As String, ByRef dtTemp As DataTable) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT ie_Id_DatiGenerali " &
                " FROM dbo.LANBERIA_FEPA_Fatture " &
                " WHERE ie_nome_fattura=" & CStrSQL(strNomeFattura) & "  AND ie_id_sdi=" & CStrSQL(strIdSdi)
            dtTemp = OpenRecordset(strSQL)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' listaNumDoc is pasted verbatim inside IN (...), so it must already be a comma-separated list
    ''' of numbers such as "12,15,20". An empty string produces "IN ()", which fails and surfaces as
    ''' an NTSException. The tm_numdoc&gt;0 condition drops zero or negative numbers even when they
    ''' are listed.
    ''' </summary>
    Public Overridable Function FattDiff_GetListaFatture(ByVal codditt As String, tipork As String, anno As Integer, serie As String, listaNumDoc As String) As DataTable
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT * FROM testmag " &
               "WHERE codditt=" & CStrSQL(codditt) &
               " AND tm_anno=" & anno &
               " AND tm_tipork=" & CStrSQL(tipork) &
               " AND tm_serie=" & CStrSQL(serie) &
               " AND tm_numdoc IN (" & listaNumDoc & ") And tm_numdoc>0"
            Return Me.OpenRecordset(strSQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Self-join on testmag: F_DIFF is the one header identified by the parameters, and BOLLE are
    ''' all headers whose invoice-reference columns (tm_annfat, tm_tiporkfat, tm_alffat, tm_numfat)
    ''' equal F_DIFF's year, type, series and number. Only the BOLLE columns are returned, one row
    ''' per linked document, and the result is empty when nothing references the header.
    ''' </summary>
    Public Overridable Function FattDiff_GetListaDdtCollegati(ByVal codditt As String, tipork As String, anno As Integer, serie As String, numdoc As Integer) As DataTable
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT BOLLE.* " &
               "FROM testmag BOLLE " &
               "JOIN testmag F_DIFF " &
               "    ON BOLLE.codditt = F_DIFF.codditt " &
               "    AND BOLLE.tm_annfat = F_DIFF.tm_anno " &
               "    AND BOLLE.tm_tiporkfat = F_DIFF.tm_tipork " &
               "    AND BOLLE.tm_alffat = F_DIFF.tm_serie " &
               "    AND BOLLE.tm_numfat = F_DIFF.tm_numdoc " &
               "WHERE F_DIFF.codditt=" & CStrSQL(codditt) &
               " AND F_DIFF.tm_anno=" & anno &
               " AND F_DIFF.tm_tipork=" & CStrSQL(tipork) &
               " AND F_DIFF.tm_serie=" & CStrSQL(serie) &
               " AND F_DIFF.tm_numdoc=" & numdoc
            Return Me.OpenRecordset(strSQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Same header match as FattDiff_GetListaDdtCollegati, extended to movmag on all five document
    ''' key columns. The result holds one row per line of each linked document rather than one per
    ''' document.
    ''' </summary>
    Public Overridable Function FattDiff_GetListaDdtCollegati_Righe(ByVal codditt As String, tipork As String, anno As Integer, serie As String, numdoc As Integer) As DataTable
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT BOLLE_RIGHE.* " &
               "FROM testmag BOLLE " &
               "JOIN testmag F_DIFF " &
               "    ON BOLLE.codditt = F_DIFF.codditt " &
               "    AND BOLLE.tm_annfat = F_DIFF.tm_anno " &
               "    AND BOLLE.tm_tiporkfat = F_DIFF.tm_tipork " &
               "    AND BOLLE.tm_alffat = F_DIFF.tm_serie " &
               "    AND BOLLE.tm_numfat = F_DIFF.tm_numdoc " &
               "JOIN movmag BOLLE_RIGHE " &
               "    ON BOLLE.tm_numdoc = BOLLE_RIGHE.mm_numdoc " &
               "    AND BOLLE.tm_anno = BOLLE_RIGHE.mm_anno " &
               "    AND BOLLE.tm_serie = BOLLE_RIGHE.mm_serie " &
               "    AND BOLLE.tm_tipork = BOLLE_RIGHE.mm_tipork " &
               "    AND BOLLE.codditt = BOLLE_RIGHE.codditt " &
               "WHERE F_DIFF.codditt=" & CStrSQL(codditt) &
               " AND F_DIFF.tm_anno=" & anno &
               " AND F_DIFF.tm_tipork=" & CStrSQL(tipork) &
               " AND F_DIFF.tm_serie=" & CStrSQL(serie) &
               " AND F_DIFF.tm_numdoc=" & numdoc
            Return Me.OpenRecordset(strSQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' dtDdt must carry tm_tipork, tm_serie, tm_anno and tm_numdoc, as the output of
    ''' FattDiff_GetListaDdtCollegati does. An empty table returns Nothing rather than an empty
    ''' DataTable, so callers have to test for Nothing.
    ''' </summary>
    Public Overridable Function FattDiff_GetArticoli(ByVal dtDdt As DataTable) As DataTable
        Dim strSQL As String = ""
        Dim drDdt As DataRow = Nothing
        Dim strDdtsString As String = ""
        Try
            If dtDdt.Rows.Count = 0 Then
                Return Nothing
            End If
            ' Builds one parenthesised condition per document joined by OR. Prefixing "OR " before
            ' every group except the first avoids a trailing OR. For example, two rows give
            ' "(mm_tipork=… AND mm_numdoc=3) OR (mm_tipork=… AND mm_numdoc=7) ".
            For Each drDdt In dtDdt.Rows
                If strDdtsString <> "" Then
                    strDdtsString &= "OR "
                End If
                strDdtsString &= "(mm_tipork=" & CStrSQL(drDdt("tm_tipork")) & " AND mm_serie=" & CStrSQL(drDdt("tm_serie")) & " AND mm_anno=" & CLN__STD.NTSCInt(drDdt("tm_anno")) & " AND mm_numdoc=" & CLN__STD.NTSCInt(drDdt("tm_numdoc")) & ") "
            Next
            ' The OR chain is the whole WHERE clause here, so it needs no extra parentheses.
            ' DISTINCT returns each article code once, even when it appears on several lines or
            ' documents.
            strSQL = "SELECT DISTINCT mm_codart FROM movmag WHERE " & strDdtsString
            Return Me.OpenRecordset(strSQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Same document filter as FattDiff_GetArticoli, including the Nothing result on an empty
    ''' table, but collects mm_commeca values.
    ''' </summary>
    Public Overridable Function FattDiff_GetCommesse(ByVal dtDdt As DataTable) As DataTable
        Dim strSQL As String = ""
        Dim drDdt As DataRow = Nothing
        Dim strDdtsString As String = ""
        Try
            If dtDdt.Rows.Count = 0 Then
                Return Nothing
            End If
            For Each drDdt In dtDdt.Rows
                If strDdtsString <> "" Then
                    strDdtsString &= "OR "
                End If
                strDdtsString &= "(mm_tipork=" & CStrSQL(drDdt("tm_tipork")) & " AND mm_serie=" & CStrSQL(drDdt("tm_serie")) & " AND mm_anno=" & CLN__STD.NTSCInt(drDdt("tm_anno")) & " AND mm_numdoc=" & CLN__STD.NTSCInt(drDdt("tm_numdoc")) & ") "
            Next
            ' The OR chain is wrapped in parentheses because an AND follows. Without them,
            ' mm_commeca<>0 would bind only to the last document's group, and zero values from the
            ' other documents would leak into the result.
            strSQL = "SELECT DISTINCT mm_commeca FROM movmag WHERE (" & strDdtsString & ") AND mm_commeca<>0"
            Return Me.OpenRecordset(strSQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Same document filter and empty-table behaviour as the methods above, collecting mm_codcena
    ''' values.
    ''' </summary>
    Public Overridable Function FattDiff_GetCentri(ByVal dtDdt As DataTable) As DataTable
        Dim strSQL As String = ""
        Dim drDdt As DataRow = Nothing
        Dim strDdtsString As String = ""
        Try
            If dtDdt.Rows.Count = 0 Then
                Return Nothing
            End If
            For Each drDdt In dtDdt.Rows
                If strDdtsString <> "" Then
                    strDdtsString &= "OR "
                End If
                strDdtsString &= "(mm_tipork=" & CStrSQL(drDdt("tm_tipork")) & " AND mm_serie=" & CStrSQL(drDdt("tm_serie")) & " AND mm_anno=" & CLN__STD.NTSCInt(drDdt("tm_anno")) & " AND mm_numdoc=" & CLN__STD.NTSCInt(drDdt("tm_numdoc")) & ") "
            Next
            ' Parentheses serve the same purpose as in FattDiff_GetCommesse. mm_codcena<>0 drops
            ' lines that carry no value in that column.
            strSQL = "SELECT DISTINCT mm_codcena FROM movmag WHERE (" & strDdtsString & ") AND mm_codcena<>0"
            Return Me.OpenRecordset(strSQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Same document filter and empty-table behaviour, returning the order references found on the
    ''' documents' lines.
    ''' </summary>
    Public Overridable Function FattDiff_GetOrdini(ByVal dtDdt As DataTable) As DataTable
        Dim strSQL As String = ""
        Dim drDdt As DataRow = Nothing
        Dim strDdtsString As String = ""
        Try
            If dtDdt.Rows.Count = 0 Then
                Return Nothing
            End If
            For Each drDdt In dtDdt.Rows
                If strDdtsString <> "" Then
                    strDdtsString &= "OR "
                End If
                strDdtsString &= "(mm_tipork=" & CStrSQL(drDdt("tm_tipork")) & " AND mm_serie=" & CStrSQL(drDdt("tm_serie")) & " AND mm_anno=" & CLN__STD.NTSCInt(drDdt("tm_anno")) & " AND mm_numdoc=" & CLN__STD.NTSCInt(drDdt("tm_numdoc")) & ") "
            Next
            ' All five order-reference columns plus codditt are selected together, so DISTINCT
            ' yields one row per referenced order line. mm_ornum<>0 keeps only lines that carry an
            ' order number.
            strSQL = "SELECT DISTINCT codditt, mm_ortipo, mm_oranno, mm_orserie, mm_ornum, mm_orriga FROM movmag WHERE (" & strDdtsString & ") AND mm_ornum<>0"
            Return Me.OpenRecordset(strSQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing without querying when IsElettrPassivaEsistente is False. Otherwise it links
    ''' invoice records to testmag through the ie_*DocMag columns, then to prinot through
    ''' tm_datregef/tm_numregef, and filters on the given entry. DISTINCT collapses the duplicates
    ''' these joins produce when several prinot rows share a date and number.
    ''' </summary>
    Public Overridable Function Contablilizzazione_GetListaFatturePassive(ByVal codditt As String, datReg As Date, numReg As Integer) As DataTable
        Dim strSQL As String = ""

        Try
            If Not IsElettrPassivaEsistente() Then
                Return Nothing
            End If
            strSQL = "SELECT DISTINCT " &
                            "fe.ie_nome_fattura,fe.ie_id_sdi,fe.codditt " &
                    "From LANBERIA_FEPA_Fatture fe " &
                    "Inner Join testmag tm On " &
                        "  fe.codditt = tm.codditt " &
                        "  And fe.ie_tiporkDocMag = tm.tm_tipork " &
                        "  And fe.ie_annoDocMag = tm.tm_anno " &
                        "  And fe.ie_serieDocMag = tm.tm_serie " &
                        "  And fe.ie_numDocDocMag = tm.tm_numdoc " &
                    "Inner Join prinot pn On " &
                        "  tm.codditt = pn.codditt " &
                        "  And tm.tm_datregef = pn.pn_datreg " &
                        "  And tm.tm_numregef = pn.pn_numreg " &
                    "WHERE pn.codditt=" & CStrSQL(codditt) &
                        " " &
                        " And pn.pn_datreg=" & CDataSQL(datReg) &
                        " " &
                        " AND pn.pn_numreg=" & numReg
            Return Me.OpenRecordset(strSQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' Convenience overload that passes True for bBloccaPrimaNotaAutoIntegra. The other overload
    ''' may still turn that flag off based on the date check.
    ''' </summary>
    Public Overridable Function EscludiTipiAutofattura(ByVal codditt As String, ByRef dttOut As DataTable) As Boolean
        Dim bBloccaPrimaNotaAutoIntegra As Boolean = True
        Return EscludiTipiAutofattura(codditt, bBloccaPrimaNotaAutoIntegra, dttOut)
    End Function

    ''' <summary>
    ''' Removes from dttOut, in place, the rows whose document type (and optionally tm_tipobf) maps
    ''' to the listed hh_tipo_doc_fe codes for this company. dttOut must be non-null and must have
    ''' tm_tipork and tm_tipobf columns, otherwise Select throws and the error becomes an
    ''' NTSException.
    ''' </summary>
    Public Overridable Function EscludiTipiAutofattura(ByVal codditt As String, bBloccaPrimaNotaAutoIntegra As Boolean, ByRef dttOut As DataTable) As Boolean

        Dim strSQL As String = ""
        Dim dttPasso As DataTable = Nothing
        Dim strTestata As String = ""
        Try

            Dim datOra As DateTime = DateTime.Now
            ' Fallback cutoff used when the InizioNumMagPn parameter is absent.
            Dim datData As New DateTime(2022, 1, 1)

            Dim strData As String = ""
            Dim strTipofe As String = ""
            Dim strGruppo As String = ""

            If Me.GetParamFE(codditt, 0, "InizioNumMagPn", strData, strTipofe, strGruppo) Then
                ' If the parameter exists but cannot be parsed, TryParse sets datData to
                ' DateTime.MinValue. The current time is then always later, so the flag is always
                ' cleared below.
                DateTime.TryParse(strData, datData)
            End If
            ' Once the current time is past the cutoff, the caller's flag is overridden to False.
            ' A True value therefore only takes effect before that moment.
            If datOra.CompareTo(datData) > 0 Then
                bBloccaPrimaNotaAutoIntegra = False
            End If


            ' With the flag set, four additional codes join the three that are always excluded.
            If bBloccaPrimaNotaAutoIntegra Then
                strSQL = "SELECT [hh_tipork], [hh_tipobf] FROM [dbo].[LANBERIA_FE_Map_TipiDocumento] WHERE [codditt] = " & CStrSQL(codditt) & " AND [hh_tipo_doc_fe] IN ('TD20','TD21','TD22','TD16','TD17','TD18','TD19')"
            Else
                strSQL = "SELECT [hh_tipork], [hh_tipobf] FROM [dbo].[LANBERIA_FE_Map_TipiDocumento] WHERE [codditt] = " & CStrSQL(codditt) & " AND [hh_tipo_doc_fe] IN ('TD20','TD21','TD22')"
            End If


            dttPasso = OpenRecordset(strSQL)
            ' Mapping rows with an empty hh_tipork contribute nothing. A non-zero hh_tipobf
            ' restricts the match to that tm_tipobf, while zero matches the document type with any
            ' tm_tipobf.
            For Each drPasso As DataRow In dttPasso.Rows
                If NTSCStr(drPasso.Item("hh_tipork")) <> "" And NTSCShort(drPasso.Item("hh_tipobf")) <> 0 Then
                    strTestata += "([tm_tipork]='" & NTSCStr(drPasso.Item("hh_tipork")) & "' AND [tm_tipobf]=" & NTSCStr(drPasso.Item("hh_tipobf")) & ") OR"
                End If

                If NTSCStr(drPasso.Item("hh_tipork")) <> "" And NTSCShort(drPasso.Item("hh_tipobf")) = 0 Then
                    strTestata += "([tm_tipork]='" & NTSCStr(drPasso.Item("hh_tipork")) & "') OR"
                End If
            Next

            ' When no mapping row qualifies, dttOut is left untouched and the method still returns
            ' True.
            If strTestata <> "" Then
                ' Strips the trailing "OR" from the last condition. For example,
                ' "([tm_tipork]='A') OR([tm_tipork]='B' AND [tm_tipobf]=3) OR" becomes a valid
                ' filter expression ending in ") ".
                strTestata = strTestata.Substring(0, strTestata.Length - 2)
                Dim dra As DataRow() = dttOut.Select(strTestata)
                ' Delete only marks each row. AcceptChanges then removes them physically, and it
                ' also commits any other pending changes in dttOut, so rows previously in the
                ' Added or Modified state become Unchanged.
                For x = 0 To dra.Length - 1
                    dra(x).Delete()
                Next
                dttOut.AcceptChanges()
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try
    End Function

    ''' <summary>
    ''' Returns the distinct key (type, year, series, number) of every testmag document whose
    ''' accounting-entry link matches this prinot date and number.
    ''' </summary>
    Public Overridable Function Contablilizzazione_GetListaFatture(ByVal codditt As String, datReg As Date, numReg As Integer) As DataTable
        Dim strSQL As String = ""

        Try
            strSQL = "Select DISTINCT T.tm_tipork, T.tm_anno, T.tm_serie, T.tm_numdoc " &
                    "FROM prinot P " &
                    "JOIN testmag T On T.codditt = P.codditt And T.tm_datregef = P.pn_datreg And T.tm_numregef = P.pn_numreg " &
                    "WHERE P.codditt=" & CStrSQL(codditt) &
                        " And P.pn_datreg=" & CDataSQL(datReg) &
                        " And P.pn_numreg=" & numReg
            Return Me.OpenRecordset(strSQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' DISTINCT yields one row per combination of causal, protocol series and VAT register found on
    ''' the entry's rows.
    ''' </summary>
    Public Overridable Function PrimaNota_InfoPrimaNota(ByVal codditt As String, datReg As Date, numReg As Integer) As DataTable
        Dim strSQL As String = ""

        Try
            strSQL = "Select DISTINCT pn_causale, pn_alfpro, pn_tregiva, pn_nregiva " &
                    "FROM prinot WHERE codditt=" & CStrSQL(codditt) &
                        " And pn_datreg=" & CDataSQL(datReg) &
                        " And pn_numreg=" & numReg
            Return Me.OpenRecordset(strSQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

    End Function
    ''' <summary>
    ''' The join to anagra keeps only rows whose pn_conto is an anagra account with an_tipo other
    ''' than 'S', and TOP(1) returns at most one such row. The result is empty when no line
    ''' qualifies.
    ''' </summary>
    Public Overridable Function PrimaNota_GetInfoContabByPrimaNota(codditt As String, datReg As Date, numReg As Integer) As DataTable
        Dim strSQL As String = ""

        Try
            strSQL = "Select DISTINCT top(1) pn_causale,pn_escomp,pn_descr,pn_conto " &
                     " FROM prinot " &
                    "inner Join anagra  On prinot.codditt=anagra.codditt And  anagra.an_conto =prinot.pn_conto And  an_tipo <>'S'" &
                    " WHERE prinot.codditt=" & CStrSQL(codditt) &
                        " And pn_datreg=" & CDataSQL(datReg) &
                        " And pn_numreg=" & numReg


            Return Me.OpenRecordset(strSQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try
    End Function
    ''' <summary>
    ''' Narrows the VAT movements of the entry to one protocol series and register number. TOP(1)
    ''' returns at most one row.
    ''' </summary>
    Public Overridable Function PrimaNota_GetInfoRegIvaByPrimaNota(ByVal codditt As String, datReg As Date, numReg As Integer, serieRegIva As String, numRegIva As Integer) As DataTable
        Dim strSQL As String = ""

        Try
            strSQL = "Select DISTINCT top(1) mi_causale,mi_tregiva,mi_nregiva,mi_alfpro,mi_numpro,mi_dtcomiva,mi_escomp " &
                    "FROM moviva WHERE codditt=" & CStrSQL(codditt) &
                        " And mi_datreg=" & CDataSQL(datReg) &
                        " And mi_numreg=" & numReg &
                        " And mi_alfpro=" & CStrSQL(serieRegIva) &
                        " And mi_nregiva=" & numRegIva
            Return Me.OpenRecordset(strSQL)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' bEsistente is reset first, so it reads False unless the count proves otherwise. COUNT(*)
    ''' always returns exactly one row, which makes Rows(0) valid even when nothing matches, and the
    ''' method returns True in both cases.
    ''' </summary>
    Public Overridable Function RDA_Esistenza(ByVal codditt As String, tipork As String, anno As Integer, serie As String, numero As Integer, ByRef bEsistente As Boolean) As Boolean
        Dim strSQL As String = ""

        Try
            bEsistente = False
            strSQL = "Select COUNT(*) FROM testrda " &
                    "WHERE codditt=" & CStrSQL(codditt) &
                        " And td_tipork=" & CStrSQL(tipork) &
                        " And td_anno=" & anno &
                        " And td_serie=" & CStrSQL(serie) &
                        " And td_numrda=" & numero
            If NTSCInt(Me.OpenRecordset(strSQL).Rows(0).Item(0)) > 0 Then
                bEsistente = True
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' strInfoBarcode is cleared first and is filled only when the article exists, for example
    ''' "Articolo: " followed by ar_descr. An unknown code leaves it empty and still returns True.
    ''' </summary>
    Public Overridable Function Articoli_GetInfoPerBarcode(ByVal codditt As String, codArticolo As String, ByRef strInfoBarcode As String) As Boolean
        Dim strSQL As String = ""
        Dim dttSegnalazione As DataTable = Nothing

        Try
            strInfoBarcode = ""
            strSQL = "Select ar_descr FROM artico " &
                     "WHERE codditt=" & CStrSQL(codditt) &
                        " And ar_codart=" & CStrSQL(codArticolo)
            dttSegnalazione = Me.OpenRecordset(strSQL)
            If dttSegnalazione.Rows.Count > 0 Then
                strInfoBarcode = "Articolo: " & NTSCStr(dttSegnalazione.Rows(0).Item("ar_descr"))
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

    End Function

End Class

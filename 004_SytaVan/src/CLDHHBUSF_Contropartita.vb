' Checks Prima Nota counter-accounts against the analytical accounting (CA) setup and builds the
' CA rows to post. It also allocates CA progressive numbers and offers lookups for e-invoice
' documents, collaudo links and the CA/DC distribution. Most methods build SQL text with
' CStrSQL/CDataSQL-formatted values, run it through OpenRecordset and hand results back in ByRef
' DataTables or lists with a Boolean outcome. PrimaNota_CheckContropartita calls
' PrimaNota_GetDescrizioniDefault for the default descriptions before it reads links and
' distributions. Error handling varies by method: some rethrow a wrapped NTSException, some return
' False with a message built from the exception, and IsFE_BUS_PASSIVE returns True on failure.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STD.CLDOCUMENTAZIONE
Imports System.Data
Imports System.Data.SqlClient
Imports System.Math
Imports SytaVan.CLE__APP
Imports SytaVan.CLN__APP
Imports SytaVan.CLNFE__APP
Imports System.Net.Mail
Imports SytaVan.CLE_PDFNTS
Imports NTSCore.Database
Imports NTSCore.Database.Extensions
Imports System.Linq
Imports System.Diagnostics.Eventing.Reader
Imports SytaVan.CLDHHNSTD

Partial Public Class CLDHHBUSF
    Inherits CLD__BASE

#Region "Prima Nota"

    ''' <summary>
    ''' Checks that counter-account codControp is linked to exactly one CA account and fills righeCA
    ''' with the rows to post. On each missing piece it appends an Italian message to msg and sets
    ''' the result False, but it keeps going so all problems are reported in one call. When flagCA
    ''' is False nothing is queried, righeCA is empty and the result is True. The default codes are
    ''' ByVal, so normalising or clearing them here never reaches the caller.
    ''' </summary>
    Public Overridable Function PrimaNota_CheckContropartita(ByVal codditt As String,
                                                             ByVal codControp As Integer,
                                                             ByVal flagCA As Boolean,
                                                             ByVal RichiestaDateDefault As String,
                                                             ByVal codContoCADefault As Integer,
                                                             ByVal codCommessaDefault As Integer,
                                                             ByVal codCenaDefault As Integer,
                                                             ByVal codFamigliaDefault As String,
                                                             ByRef righeCA As List(Of RigaCA),
                                                             ByRef msg As String) As Boolean

        ' The four description strings are filled first by PrimaNota_GetDescrizioniDefault; the
        ' distribution loop further down overwrites them row by row.
        Dim sqlQuery As String
        Dim strDescrContoCA As String = ""
        Dim strDescrCena As String = ""
        Dim strDescrCommess As String = ""
        Dim strDescrFamiglia As String = ""

        ' ret starts True and is only ever set to False, so any single failed check fails the
        ' whole call.
        Dim ret As Boolean = True
        Dim dttCntCA As DataTable = Nothing
        ' The enable flags stay False unless the account lookup returns exactly one row; in that
        ' case the centre and family checks never run and the job code is cleared.
        Dim contoCAEnab As Boolean = False
        Dim centroCAEnab As Boolean = False
        Dim CAcommEnab As Boolean = False
        Dim RichiestaDate As String = RichiestaDateDefault
        Dim RigaCA As RigaCA

        Try

            ' Both outputs are reset before anything else, so the caller never sees leftovers from
            ' an earlier call, even when flagCA is False.
            msg = String.Empty
            righeCA = New List(Of RigaCA)

            If flagCA Then
                ' A blank family code becomes a single space, and that is what the family lookup
                ' query receives. The Trim checks below still treat it as missing.
                If codFamigliaDefault = String.Empty Then
                    codFamigliaDefault = " "
                End If
                'recuper le descrizioni
                PrimaNota_GetDescrizioniDefault(codditt, codContoCADefault, codCenaDefault, codCommessaDefault, codFamigliaDefault, strDescrContoCA, strDescrCena, strDescrCommess, strDescrFamiglia)

                ' With no default CA account, the CA account is found through the analink link
                ' table for codControp. Otherwise the given CA account is read directly from
                ' anagca. Only the first query returns the anl_acconto column.
                If codContoCADefault = 0 Then
                    sqlQuery = "select *  from analink " &
                                            " inner join anagca" &
                                            " on analink.codditt = anagca.codditt and anl_acconto = ac_conto " &
                                            String.Format(" where analink.codditt = {0} and anl_anconto = {1}",
                                                        CLN__STD.CStrSQL(codditt),
                                                        codControp)
                Else
                    sqlQuery = "select *  from anagca " &
                                            String.Format(" where codditt = {0} and ac_conto = {1}",
                                                        CLN__STD.CStrSQL(codditt),
                                                        codContoCADefault)

                End If
                dttCntCA = OpenRecordset(sqlQuery)
                ' Exactly one row is required. Zero rows means no link, and several rows means the
                ' link is ambiguous, in which case the row count goes into the message.
                Select Case dttCntCA.Rows.Count
                    Case 0
                        msg &= String.Format("Codice contropartita {0} privo del collegamento con la Contabilità Analitica. ", codControp)
                        ret = False
                    ' The description comes from the account row. The three flags all derive from
                    ' ac_flci: 1 sets only contoCAEnab, 2 sets contoCAEnab and CAcommEnab, 3 sets
                    ' contoCAEnab and centroCAEnab, and 4 sets all three. With 0 they all stay
                    ' False.
                    Case 1
                        'anl_acconto
                        If dttCntCA.Columns.Contains("anl_acconto") Then
                            ' Only the analink query has anl_acconto, so the CA account code is
                            ' taken from the link only when the caller did not supply one.
                            codContoCADefault = NTSCInt(dttCntCA.Rows(0)("anl_acconto"))
                        End If
                        strDescrContoCA = dttCntCA.Rows(0)("ac_descr1").ToString()
                        ' conto CA abilitato
                        contoCAEnab = IIf(NTSCInt(dttCntCA.Rows(0)("ac_flci")) >= 1, True, False)
                        ' centro di costo abilitato
                        centroCAEnab = IIf(NTSCInt(dttCntCA.Rows(0)("ac_flci")) >= 3, True, False)
                        ' commessa abilitata
                        CAcommEnab = IIf(NTSCInt(dttCntCA.Rows(0)("ac_flci")) = 2 Or NTSCInt(dttCntCA.Rows(0)("ac_flci")) = 4, True, False)
                        ' This value is replaced by the ac_accperi re-read below whenever that
                        ' query finds the account.
                        RichiestaDate = NTSCStr(dttCntCA.Rows(0)("ac_accperi"))

                        ' A link row whose anl_acconto is zero still counts as having no CA link.
                        If codContoCADefault = 0 Then
                            msg &= String.Format("Codice contropartita {0} privo del collegamento con la Contabilità Analitica. ", codControp)
                            ret = False
                        End If
                    ' Several linked CA accounts are treated as an error rather than picking one,
                    ' because the rows below all need a single CA account.
                    Case Else
                        msg &= String.Format("Il codice contropartita {0} ha {1} conti Contabilità Analitica collegati. ", codControp, dttCntCA.Rows.Count)
                        ret = False
                End Select

                ' When CAcommEnab is set, a zero default job is an error. Otherwise any job passed
                ' in is dropped, so no row carries a job the account does not accept.
                If CAcommEnab Then
                    If codCommessaDefault = 0 Then
                        msg &= String.Format("Il codice contropartita {0} non ha la Commessa di Contabilità Analitica collegata. ", codControp)
                        ret = False
                    End If
                Else
                    codCommessaDefault = 0
                    strDescrCommess = String.Empty
                End If
                ' Re-reads ac_accperi for the CA account now held in codContoCADefault. When no
                ' row matches, RichiestaDate keeps its previous value, which may still be
                ' RichiestaDateDefault.
                sqlQuery = String.Format("select ac_accperi from anagca where codditt = {0} and ac_conto = {1}", CLN__STD.CStrSQL(codditt), codContoCADefault)
                dttCntCA = OpenRecordset(sqlQuery)
                If dttCntCA.Rows.Count > 0 Then
                    RichiestaDate = dttCntCA.Rows(0)("ac_accperi").ToString
                End If
                ' A positive default centre takes precedence over any stored distribution. A
                ' single row with 100 percent is built from the defaults and the descriptions read
                ' earlier.
                If codCenaDefault > 0 Then
                    RigaCA = New RigaCA With {.ContoCA = codContoCADefault, .DescrContoCA = strDescrContoCA,
                                                .Commessa = codCommessaDefault, .DescrCommessa = strDescrCommess,
                                                    .Perc = 100, .RichiestaDate = RichiestaDate}

                    ' contoCAEnab controls the cost centre fields and centroCAEnab controls the
                    ' family fields. When a flag is False, those fields are left unset on the row.
                    If contoCAEnab Then
                        RigaCA.CodCena = codCenaDefault
                        RigaCA.DescrCena = strDescrCena

                        If RigaCA.CodCena = 0 Then
                            msg &= String.Format("Il codice contropartita {0} non ha il Centro di Costo di Contabilità Analitica collegato. ", codControp)
                            ret = False
                        End If
                    End If

                    If centroCAEnab Then
                        RigaCA.CodFamiglia = codFamigliaDefault
                        RigaCA.DescrFamiglia = strDescrFamiglia

                        ' Trim makes the single-space placeholder set at the start count as a
                        ' missing family.
                        If String.IsNullOrEmpty(RigaCA.CodFamiglia.Trim()) Then
                            msg &= String.Format("Il codice contropartita {0} non ha la Linea/famiglia di Contabilità Analitica collegata. ", codControp)
                            ret = False
                        End If
                    End If

                    ' The row is added even when a check above failed, so righeCA can hold rows
                    ' while the result is False.
                    righeCA.Add(RigaCA)
                Else

                    ' Without a default centre, the stored distribution for this counter-account
                    ' and CA account is read from anacent. Left joins add the CA account, centre
                    ' and family descriptions, and a missing join gives an empty description
                    ' through ToString on DBNull.
                    sqlQuery = "select anc_contoca, ac_descr1, ac_accperi, anc_codcena, tb_descena, anc_codcfam, tb_descfam, anc_perc from anacent " &
                    " left join anagca on anacent.codditt=anagca.codditt and anc_contoca=ac_conto " &
                    " left join tabcfam on anacent.codditt=tabcfam.codditt and anc_codcfam=tb_codcfam " &
                    " left join tabcena on anacent.codditt=tabcena.codditt and anc_codcena=tb_codcena " &
                    String.Format(" where anacent.codditt = {0} and anc_conto = {1} and anc_contoca = {2}", CLN__STD.CStrSQL(codditt), codControp, codContoCADefault)
                    dttCntCA = OpenRecordset(sqlQuery)
                    Dim index As Integer = dttCntCA.Rows.Count
                    ' No stored distribution means falling back to one 100 percent row from the
                    ' defaults. Because codCenaDefault is not positive here, a zero default centre
                    ' is reported as missing whenever contoCAEnab is set.
                    If index = 0 Then
                        RigaCA = New RigaCA With {.ContoCA = codContoCADefault, .DescrContoCA = strDescrContoCA,
                                                        .Commessa = codCommessaDefault, .DescrCommessa = strDescrCommess,
                                                            .Perc = 100, .RichiestaDate = RichiestaDate}

                        If contoCAEnab Then
                            RigaCA.CodCena = codCenaDefault
                            RigaCA.DescrCena = strDescrCena

                            If RigaCA.CodCena = 0 Then
                                msg &= String.Format("Il codice contropartita {0} non ha il Centro di Costo di Contabilità Analitica collegato. ", codControp)
                                ret = False
                            End If
                        End If

                        If centroCAEnab Then
                            RigaCA.CodFamiglia = codFamigliaDefault
                            RigaCA.DescrFamiglia = strDescrFamiglia

                            If String.IsNullOrEmpty(RigaCA.CodFamiglia.Trim()) Then
                                msg &= String.Format("Il codice contropartita {0} non ha la Linea/famiglia di Contabilità Analitica collegata. ", codControp)
                                ret = False
                            End If
                        End If

                        righeCA.Add(RigaCA)
                    Else
                        ' One RigaCA is built per distribution row, each with its own percentage,
                        ' centre and family but all sharing the validated job. For example, rows
                        ' with anc_perc 60 and 40 produce two rows of 60 and 40, and their sum is
                        ' not checked.
                        For Each rigaCnt As DataRow In dttCntCA.Rows

                            ' These shared locals are overwritten on every pass, so after the loop
                            ' they hold the last row's values.
                            strDescrCena = rigaCnt("tb_descena").ToString
                            strDescrFamiglia = rigaCnt("tb_descfam").ToString
                            RichiestaDate = rigaCnt("ac_accperi").ToString

                            ' The CA account is taken from the row itself; the query filter makes
                            ' it equal codContoCADefault.
                            RigaCA = New RigaCA With {.ContoCA = NTSCInt(rigaCnt("anc_contoca")), .DescrContoCA = rigaCnt("ac_descr1").ToString,
                                                        .Commessa = codCommessaDefault, .DescrCommessa = strDescrCommess,
                                                            .Perc = NTSCDec(rigaCnt("anc_perc")), .RichiestaDate = RichiestaDate}
                            If contoCAEnab Then
                                RigaCA.CodCena = NTSCInt(rigaCnt("anc_codcena"))
                                RigaCA.DescrCena = strDescrCena

                                ' Each row is checked on its own, so the same message can be
                                ' appended once for every row that lacks a centre or family.
                                If RigaCA.CodCena = 0 Then
                                    msg &= String.Format("Il codice contropartita {0} non ha il Centro di Costo di Contabilità Analitica collegato. ", codControp)
                                    ret = False
                                End If
                            End If

                            If centroCAEnab Then
                                RigaCA.CodFamiglia = NTSCStr(rigaCnt("anc_codcfam"))
                                RigaCA.DescrFamiglia = strDescrFamiglia

                                If String.IsNullOrEmpty(RigaCA.CodFamiglia.Trim()) Then
                                    msg &= String.Format("Il codice contropartita {0} non ha la Linea/famiglia di Contabilità Analitica collegata. ", codControp)
                                    ret = False
                                End If
                            End If
                            righeCA.Add(RigaCA)
                        Next
                    End If
                End If

            End If

        Catch ex As Exception
            ' An exception replaces all messages collected so far with the exception text, and
            ' righeCA keeps any rows already added.
            msg = ex.Message
            ret = False
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Reads, in order, the descriptions of the CA account, cost centre, job and family for one
    ''' company, one query each. A code with no matching row leaves its description empty. The codes
    ''' are ByRef but only read. Any exception silently stops the remaining lookups, so the
    ''' descriptions after the failing one stay empty.
    ''' </summary>
    Private Sub PrimaNota_GetDescrizioniDefault(ByVal codditt As String, codContoCA As Integer, ByRef codCena As Integer, ByRef codCommessa As Integer, ByRef codFamiglia As String, ByRef strDescrContoCA As String, ByRef strDescrCena As String, ByRef strDescrCommess As String, ByRef strDescrFamiglia As String)
        Try
            Dim dttDati As DataTable
            Dim sqlQuery As String
            ' All four outputs are cleared first, so the caller gets empty strings, not its own
            ' earlier values, for any lookup that finds nothing or is skipped.
            strDescrContoCA = String.Empty
            strDescrCena = String.Empty
            strDescrCommess = String.Empty
            strDescrFamiglia = String.Empty
            'descrizione conto CA
            sqlQuery = String.Format("select ac_descr1 from anagca where codditt = {0} and ac_conto  = {1}", CLN__STD.CStrSQL(codditt), codContoCA)
            dttDati = OpenRecordset(sqlQuery)
            If dttDati.Rows.Count > 0 Then
                strDescrContoCA = dttDati.Rows(0)("ac_descr1").ToString
            End If
            'descrizione centro
            sqlQuery = String.Format("select tb_descena from tabcena where codditt = {0} and tb_codcena  = {1}", CLN__STD.CStrSQL(codditt), codCena)
            dttDati = OpenRecordset(sqlQuery)
            If dttDati.Rows.Count > 0 Then
                strDescrCena = dttDati.Rows(0)("tb_descena").ToString
            End If
            'descrizione commessa
            sqlQuery = String.Format("select co_descr1 from commess where codditt = {0} and co_comme  = {1}", CLN__STD.CStrSQL(codditt), codCommessa)
            dttDati = OpenRecordset(sqlQuery)
            If dttDati.Rows.Count > 0 Then
                strDescrCommess = dttDati.Rows(0)("co_descr1").ToString
            End If
            'descrizione linea/famiglia
            sqlQuery = String.Format("select tb_descfam from tabcfam where codditt = {0} and tb_codcfam  = {1}", CLN__STD.CStrSQL(codditt), CLN__STD.CStrSQL(codFamiglia))
            ' The family code is quoted with CStrSQL because it is a text code, unlike the numeric
            ' account, centre and job codes.
            dttDati = OpenRecordset(sqlQuery)
            If dttDati.Rows.Count > 0 Then
                strDescrFamiglia = dttDati.Rows(0)("tb_descfam").ToString
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the next CA progressive number from counter "PA" for the company, makes sure it is
    ''' greater than nProgr, and stores it through AggNuma before returning.
    ''' </summary>
    Public Overridable Function PrimaNota_NuovoProgCA(ByVal strDitta As String, nProgr As Integer) As Integer
        Dim strSQL As String = String.Empty
        ' Any error while reading or saving the counter is raised to the caller, so no number is
        ' returned unless it has been saved.
        PrimaNota_NuovoProgCA = -1
        Try
            PrimaNota_NuovoProgCA = LegNuma(strDitta, "PA")
            ' Example: if LegNuma gives 10 and nProgr is 12, the result becomes 13. If LegNuma
            ' gives 15, then 15 is kept. Either way the adjusted value is the one saved.
            If PrimaNota_NuovoProgCA <= nProgr Then
                PrimaNota_NuovoProgCA = nProgr + 1
            End If
            Me.AggNuma(strDitta, "PA", "", 0, PrimaNota_NuovoProgCA, False, False)
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError))
        End Try
    End Function

#Region "Contabilità Analitica/Documentale cogestita"

    ''' <summary>
    ''' Finds the accounting registration date and number linked to a document and returns them in
    ''' dttOut, with tm_tipork choosing which tables are searched. Returns True once the query has
    ''' run, even with zero rows. On an exception GestErr is called, dttOut is left as passed and
    ''' the result is False.
    ''' </summary>
    Public Overridable Function CercaRegPrimaNotaFromFE_BUS(ByVal strDitta As String,
                                                        ByVal tm_tipork As String,
                                                        ByVal tm_numerodoc As String,
                                                        ByVal tm_conto As Integer,
                                                        ByVal tm_datadoc As Date,
                                                        ByVal tm_anno As Integer,
                                                        ByVal tm_serie As String,
                                                        ByVal tm_numdoc As Integer,
                                                        ByRef dttOut As DataTable) As Boolean

        Dim blnRet As Boolean
        Dim strSQL As String = ""

        Try
            ' For "-" and "+" the match is made in the Prima Nota tables on external document
            ' number, customer/supplier account and document date. pn_contocf <> 0 drops rows
            ' without an account. The registration columns are aliased to tm_datregef/tm_numregef
            ' so callers read the same names in both branches, and only this branch adds
            ' tb_tdociva and tb_segnoiva from the causal table.
            If CLN__STD.NTSCStr(tm_tipork) = "-" Or CLN__STD.NTSCStr(tm_tipork) = "+" Then
                strSQL = " SELECT pn_datreg as tm_datregef, pn_numreg as tm_numregef, tb_tdociva, tb_segnoiva " &
                        " FROM PRINOT " &
                        " INNER JOIN PNNOTE ON pnnote.codditt = prinot.codditt And pnnote.py_numreg = prinot.pn_numreg " &
                        " And pnnote.py_datreg = prinot.pn_datreg " &
                        " LEFT JOIN TABCAUC ON tabcauc.tb_codcauc = prinot.pn_causale " &
                        " where pnnote.codditt = " & CLN__STD.CStrSQL(strDitta) &
                        " And pnnote.py_numdocex = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(tm_numerodoc)) &
                        " And prinot.pn_contocf = " & CLN__STD.NTSCInt(tm_conto) & " and prinot.pn_contocf <> 0 " &
                        " And prinot.pn_datdoc = " & CLN__STD.CDataSQL(CLN__STD.NTSCDate(tm_datadoc))
            Else
                ' Any other type reads the registration fields stored on the testmag header, keyed
                ' by type, year, series and number; the document number text, account and date
                ' arguments are not used in this branch.
                strSQL = " SELECT tm_datregef, tm_numregef " &
                        " FROM TESTMAG " &
                        " WHERE codditt = " & CLN__STD.CStrSQL(strDitta) &
                        " And testmag.tm_tipork = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(tm_tipork)) &
                        " And testmag.tm_anno = " & CLN__STD.NTSCInt(tm_anno) &
                        " And testmag.tm_serie = " & CLN__STD.CStrSQL(CLN__STD.NTSCStr(tm_serie)) &
                        " And testmag.tm_numdoc = " & CLN__STD.NTSCInt(tm_numdoc)
            End If

            dttOut = Me.OpenRecordset(strSQL)
            blnRet = True

        Catch ex As Exception
            Dim err = ex
            CLN__STD.GestErr(ex, Me)
        End Try

        Return blnRet
    End Function

    ''' <summary>
    ''' Returns in dttDoc the distinct document-row keys linked to the collaudo given by year and
    ''' progressive, keeping only rows whose document header exists in testmag. Errors are rethrown
    ''' as NTSException, so any value that is returned is True, even when no rows are found.
    ''' </summary>
    Public Overridable Function GetDocumentiDatoCollaudo(ByVal codditt As String,
                                                         ByVal annoColl As Integer,
                                                         ByVal numColl As Integer,
                                                         ByRef dttDoc As DataTable) As Boolean

        Dim blnRet As Boolean
        Dim SQL As String = ""

        Try
            ' DISTINCT collapses repeated keycoll entries for the same document row into one key.
            SQL = "SELECT DISTINCT C.cm_tipork, C.cm_anno, C.cm_serie, C.cm_numdoc, C.cm_riga, C.codditt " &
                    "FROM keycoll C JOIN testmag T ON T.codditt=C.codditt AND T.tm_tipork=C.cm_tipork AND T.tm_anno=C.cm_anno AND " &
                    "T.tm_serie=C.cm_serie AND T.tm_numdoc=C.cm_numdoc " &
                    "WHERE C.codditt=" & CStrSQL(codditt) & " AND C.cm_annocoll=" & annoColl & " AND C.cm_progrcoll=" & numColl

            dttDoc = OpenRecordset(SQL)
            blnRet = True
        Catch ex As Exception
            Throw New NTSException(CLN__STD.GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

        Return blnRet
    End Function

    ''' <summary>
    ''' Decides from the fetestmag header, joined to the company registry on tb_azpiva, what to
    ''' return for the document. No row, a null result or any exception gives True. A type "-" row
    ''' where tm_ceidcodice equals tm_coidcodice, or tm_cecodfis equals tm_cocodfis, gives True. A
    ''' matching row that fails that condition gives False.
    ''' </summary>
    Public Overridable Function IsFE_BUS_PASSIVE(ByVal codditt As String,
                                              ByVal tipork As String,
                                              ByVal serie As String,
                                              ByVal anno As Integer,
                                              ByVal num As Integer) As Boolean

        Dim strSQL As String = ""
        Dim dtr As DataTable
        Try

            ' The join keeps the document only when its tm_ceidcodice equals the company's own
            ' tb_azpiva.
            strSQL = "Select  fetestmag.* From fetestmag inner Join tabanaz On tabanaz.tb_azpiva=fetestmag.tm_ceidcodice And tabanaz.codditt=fetestmag.codditt " &
                     "WHERE fetestmag.codditt=" & CStrSQL(codditt) & " AND fetestmag.tm_tipork=" & CStrSQL(tipork) &
                     " AND fetestmag.tm_serie=" & CStrSQL(serie) &
                     " AND fetestmag.tm_anno=" & anno &
                     " AND fetestmag.tm_numdoc=" & num

            dtr = OpenRecordset(strSQL)
            ' A null recordset is handled the same as one with no rows.
            If dtr Is Nothing Then
                Return True

            ElseIf dtr.Rows.Count = 0 Then
                Return True

            Else

                ' Same lookup, narrowed to type "-" and to matching identifier or fiscal-code
                ' fields; it runs only when the first query found the document.
                strSQL = "Select  fetestmag.* From fetestmag inner Join tabanaz On tabanaz.tb_azpiva=fetestmag.tm_ceidcodice And tabanaz.codditt=fetestmag.codditt " &
                         "WHERE fetestmag.codditt=" & CStrSQL(codditt) & " AND fetestmag.tm_tipork=" & CStrSQL(tipork) &
                         " AND fetestmag.tm_serie=" & CStrSQL(serie) &
                         " AND fetestmag.tm_anno=" & anno &
                         " AND fetestmag.tm_numdoc=" & num &
                         "  And  (tm_ceidcodice = tm_coidcodice  Or tm_cecodfis=tm_cocodfis) and fetestmag.tm_tipork='-'  "

                dtr = OpenRecordset(strSQL)
                If dtr Is Nothing Then
                    Return False
                End If
                If dtr.Rows.Count > 0 Then
                    Return True
                End If


            End If

            ' Reached only when the narrowed query returns no rows.
            Return False
        Catch ex As Exception
            Return True
        End Try

    End Function

#Region "Nuova ripartizione CADC"
    ''' <summary>
    ''' Checks that each code set on RigaCaDc exists and copies its description into RigaCaDc; a
    ''' zero or blank code is skipped rather than treated as an error. Each code not found adds one
    ''' CrLf-terminated line to strMsgError and the checks carry on, so the result is False as soon
    ''' as at least one code is missing.
    ''' </summary>
    Public Overridable Function FaepCADC_Dimensioni_CADC_CheckEsist_And_GetDescr(ByVal codditt As String,
                                                                                 ByVal codPdcCADC As String,
                                                                                 ByRef RigaCaDc As RigaCADCx,
                                                                                 ByRef strMsgError As String,
                                                                                 ByRef strMsgWarning As String) As Boolean
        Dim strSQL As String
        Dim dttCheck As DataTable
        Dim check As Boolean = True

        ' Each local copies a code from RigaCaDc just before its lookup; descriptions are written
        ' straight back to RigaCaDc, which is ByRef, so partial results survive a later failure.
        Dim ContoCG As Integer = 0
        Dim CodCauCA As Integer = 0
        Dim ContoCA As Integer = 0
        Dim CodCena As Integer = 0
        Dim CodCommessa As Integer = 0
        Dim CodFamiglia As String = String.Empty
        Dim CodDivi As Integer = 0
        Dim CodStab As Integer = 0
        Dim CodCli As Integer = 0
        Dim CodArt As String = String.Empty

        strMsgError = ""
        strMsgWarning = ""

        Try

            'recupero descrizione conto CG
            ContoCG = RigaCaDc.ContoCG
            If ContoCG > 0 Then
                strSQL = String.Format("select an_descr1 from anagra where codditt = {0} and an_conto = {1}",
                                       CLN__STD.CStrSQL(codditt),
                                       ContoCG)
                dttCheck = OpenRecordset(strSQL)
                If dttCheck.Rows.Count > 0 Then
                    RigaCaDc.DescrContoCG = CLN__STD.NTSCStr(dttCheck.Rows(0)("an_descr1").ToString)
                Else
                    strMsgError = strMsgError & String.Format("CA/DC:Il Conto di Contabilità generale {0} non esiste.", ContoCG) & ControlChars.CrLf
                    check = False
                End If
            End If

            'recupero descrizione causale CA
            CodCauCA = RigaCaDc.CodCauCA
            If CodCauCA > 0 Then
                ' The causal lookup filters on the causal code alone, without the company code
                ' used by the other queries.
                strSQL = String.Format("Select tb_descaca from tabcaca where tb_codcaca = {0}", CodCauCA)

                dttCheck = OpenRecordset(strSQL)
                If dttCheck.Rows.Count > 0 Then
                    RigaCaDc.DescrCauCA = CLN__STD.NTSCStr(dttCheck.Rows(0)("tb_descaca").ToString)
                Else
                    strMsgError = strMsgError & String.Format("CA/DC:La Causale di Contabilità analitica {0} non esiste.", CodCauCA) & ControlChars.CrLf
                    check = False
                End If
            End If

            'recupero descrizione conto CA
            ContoCA = RigaCaDc.ContoCA
            If ContoCA > 0 Then
                ' The CA account is looked up in anagca2 by the CA/DC chart codPdcCADC, not by
                ' company code.
                strSQL = String.Format("Select ac_descr1 from anagca2 where ac_codpcca = {0} And ac_conto = {1}",
                                       CLN__STD.CStrSQL(codPdcCADC),
                                       ContoCA)

                dttCheck = OpenRecordset(strSQL)
                If dttCheck.Rows.Count > 0 Then
                    RigaCaDc.DescrContoCA = CLN__STD.NTSCStr(dttCheck.Rows(0)("ac_descr1").ToString)
                Else
                    strMsgError = strMsgError & String.Format("CA/DC:Il Conto di Contabilità analitica {0} non esiste.", ContoCA) & ControlChars.CrLf
                    check = False
                End If
            End If

            'recupero descrizione centro
            CodCena = RigaCaDc.CodCena
            If CodCena > 0 Then
                strSQL = String.Format("Select tb_descena from tabcena where codditt = {0} And tb_codcena = {1}",
                       CLN__STD.CStrSQL(codditt),
                       CodCena)
                dttCheck = OpenRecordset(strSQL)
                If dttCheck.Rows.Count > 0 Then
                    RigaCaDc.DescrCena = dttCheck.Rows(0)("tb_descena").ToString
                Else
                    ' From here on, each message includes RigaCaDc.ContoCA so the user can tell
                    ' which CA line failed; the general ledger account, causal and CA account
                    ' messages do not include it.
                    strMsgError = strMsgError & String.Format("CA/DC:Conto CA {0} - Il Centro {1} non esiste.", RigaCaDc.ContoCA, CodCena) & ControlChars.CrLf
                    check = False
                End If
            End If

            'recupero descrizione commessa 
            CodCommessa = RigaCaDc.CodCommessa
            If CodCommessa > 0 Then
                strSQL = String.Format("Select co_descr1 from commess where codditt = {0} And co_comme  = {1}",
                       CLN__STD.CStrSQL(codditt),
                       CodCommessa)
                dttCheck = OpenRecordset(strSQL)
                If dttCheck.Rows.Count > 0 Then
                    RigaCaDc.DescrCommessa = dttCheck.Rows(0)("co_descr1").ToString
                Else
                    strMsgError = strMsgError & String.Format("CA/DC:Conto CA {0} - La Commessa {1} non esiste.", RigaCaDc.ContoCA, CodCommessa) & ControlChars.CrLf
                    check = False
                End If
            End If

            'recupero descrizione linea/famiglia 
            CodFamiglia = RigaCaDc.CodFamiglia
            If CodFamiglia.Trim <> "" Then
                strSQL = String.Format("Select tb_descfam from tabcfam where codditt = {0} And tb_codcfam  = {1}",
                       CLN__STD.CStrSQL(codditt),
                       CLN__STD.CStrSQL(CodFamiglia))

                dttCheck = OpenRecordset(strSQL)
                If dttCheck.Rows.Count > 0 Then
                    RigaCaDc.DescrFamiglia = dttCheck.Rows(0)("tb_descfam").ToString
                Else
                    strMsgError = strMsgError & String.Format("CA/DC:Conto CA {0} - La Famiglia {1} non esiste.", RigaCaDc.ContoCA, CodFamiglia) & ControlChars.CrLf
                    check = False
                End If
            End If

            'recupero descrizione divisione 
            CodDivi = RigaCaDc.CodDivi
            If CodDivi > 0 Then
                strSQL = String.Format("Select tb_desdivi from tabdivi where codditt = {0} And tb_coddivi  = {1}",
                       CLN__STD.CStrSQL(codditt),
                       CodDivi)
                dttCheck = OpenRecordset(strSQL)
                If dttCheck.Rows.Count > 0 Then
                    RigaCaDc.DescrDivi = dttCheck.Rows(0)("tb_desdivi").ToString
                Else
                    strMsgError = strMsgError & String.Format("CA/DC:Conto CA {0} - La Divisione {1} non esiste.", RigaCaDc.ContoCA, CodDivi) & ControlChars.CrLf
                    check = False
                End If
            End If

            'recupero descrizione stabilimento 
            CodStab = RigaCaDc.CodStab
            If CodStab > 0 Then
                strSQL = String.Format("Select tb_desstab from tabstab where codditt = {0} And tb_codstab = {1}",
                       CLN__STD.CStrSQL(codditt),
                       CodStab)
                dttCheck = OpenRecordset(strSQL)
                If dttCheck.Rows.Count > 0 Then
                    RigaCaDc.DescrStab = dttCheck.Rows(0)("tb_desstab").ToString
                Else
                    strMsgError = strMsgError & String.Format("CA/DC:Conto CA {0} - Lo Stabilimento/Filiale/Negozio {1} non esiste.", RigaCaDc.ContoCA, CodStab) & ControlChars.CrLf
                    check = False
                End If
            End If

            'recupero descrizione articolo
            CodArt = RigaCaDc.CodArt
            If CodArt.Trim <> "" Then
                strSQL = String.Format("Select ar_descr from artico where codditt = {0} And ar_codart = {1}",
                       CLN__STD.CStrSQL(codditt),
                       CLN__STD.CStrSQL(CodArt))
                dttCheck = OpenRecordset(strSQL)
                If dttCheck.Rows.Count > 0 Then
                    RigaCaDc.DescrArt = dttCheck.Rows(0)("ar_descr").ToString
                Else
                    strMsgError = strMsgError & String.Format("CA/DC:Conto CA {0} - L'Articolo {1} non esiste.", RigaCaDc.ContoCA, CodArt) & ControlChars.CrLf
                    check = False
                End If
            End If

            CodCli = RigaCaDc.CodCli
            ' The customer code is checked against the same anagra registry used for the general
            ' ledger account.
            If CodCli > 0 Then
                strSQL = String.Format("select an_descr1 from anagra where codditt = {0} and an_conto = {1}",
                                       CLN__STD.CStrSQL(codditt),
                                       CodCli)
                dttCheck = OpenRecordset(strSQL)
                If dttCheck.Rows.Count > 0 Then
                    RigaCaDc.DescrCli = dttCheck.Rows(0)("an_descr1").ToString
                Else
                    strMsgError = strMsgError & String.Format("CA/DC:Conto CA {0} - Il Codice Cliente {1} non esiste.", RigaCaDc.ContoCA, CodCli) & ControlChars.CrLf
                    check = False
                End If
            End If

            FaepCADC_Dimensioni_CADC_CheckEsist_And_GetDescr = check

        Catch ex As Exception
            ' On an exception the message gets the type name, method name, the last seven
            ' characters of the stack trace text without line breaks, and the exception message.
            ' Descriptions already copied stay on RigaCaDc.
            Dim stackTrace As New StackTrace(ex, True) 'stack frame sull'eccezione
            strMsgError = strMsgError & "Modulo:" & Me.GetType().ToString & " - " &
                                         "Metodo:" & System.Reflection.MethodBase.GetCurrentMethod().Name & " - " &
                                         "Linea:" & Microsoft.VisualBasic.Right(stackTrace.ToString, 7).Replace(ControlChars.CrLf, "") & " - " &
                                         "Error:" & ex.Message & ControlChars.CrLf

            FaepCADC_Dimensioni_CADC_CheckEsist_And_GetDescr = False
        End Try

    End Function

    ''' <summary>
    ''' Returns in dttout the distinct CA accounts that the anacent2 distribution assigns to general
    ''' ledger account codContoCG for the given pair of charts of accounts. Zero rows still gives
    ''' True. Only an exception gives False, with strMsgError built the same way as in the check
    ''' method above.
    ''' </summary>
    Public Overridable Function FaepCADC_GetContoCaFromRipartiz(ByVal strDitta As String,
                                                        ByVal codContoCG As Integer,
                                                        ByVal strPdcCG As String,
                                                        ByVal strPdcCADC As String,
                                                        ByRef dttout As DataTable,
                                                        ByRef strMsgError As String) As Boolean
        Dim strSQL As String = ""
        strMsgError = ""

        Try
            strSQL = "select distinct anc2_contoca from anacent2 where " &
                     String.Format("codditt = {0} and anc2_codpcon = {1} and anc2_codpcca = {2} and ",
                                    CLN__STD.CStrSQL(strDitta),
                                    CLN__STD.CStrSQL(strPdcCG),
                                    CLN__STD.CStrSQL(strPdcCADC)) &
                     String.Format("anc2_conto = {0}", codContoCG)

            dttout = OpenRecordset(strSQL)

            FaepCADC_GetContoCaFromRipartiz = True

        Catch ex As Exception
            Dim stackTrace As New StackTrace(ex, True) 'stack frame sull'eccezione
            strMsgError = strMsgError & "Modulo:" & Me.GetType().ToString & " - " &
                                         "Metodo:" & System.Reflection.MethodBase.GetCurrentMethod().Name & " - " &
                                         "Linea:" & Microsoft.VisualBasic.Right(stackTrace.ToString, 7).Replace(ControlChars.CrLf, "") & " - " &
                                         "Error:" & ex.Message & ControlChars.CrLf

            FaepCADC_GetContoCaFromRipartiz = False
        End Try
    End Function

    ''' <summary>
    ''' Returns in dttout all tabcove rows whose tb_concove equals codContoCG, sorted by ascending
    ''' tb_codcove so the first row has the lowest code. Zero rows is still True, and an exception
    ''' gives False with the same stack-trace message format.
    ''' </summary>
    Public Overridable Function FaepCADC_GetContoCaFromControp(ByVal strDitta As String,
                                                        ByVal codContoCG As Integer,
                                                        ByRef dttout As DataTable,
                                                        ByRef strMsgError As String) As Boolean
        Dim strSQL As String = ""
        strMsgError = ""

        Try
            strSQL = String.Format("select * from tabcove where codditt = {0} AND tb_concove = {1} ORDER BY tb_codcove ASC",
                                    CLN__STD.CStrSQL(strDitta),
                                    codContoCG)

            dttout = OpenRecordset(strSQL)

            FaepCADC_GetContoCaFromControp = True

        Catch ex As Exception
            Dim stackTrace As New StackTrace(ex, True) 'stack frame sull'eccezione
            strMsgError = strMsgError & "Modulo:" & Me.GetType().ToString & " - " &
                                         "Metodo:" & System.Reflection.MethodBase.GetCurrentMethod().Name & " - " &
                                         "Linea:" & Microsoft.VisualBasic.Right(stackTrace.ToString, 7).Replace(ControlChars.CrLf, "") & " - " &
                                         "Error:" & ex.Message & ControlChars.CrLf

            FaepCADC_GetContoCaFromControp = False
        End Try

    End Function

#End Region

#End Region

#End Region

End Class

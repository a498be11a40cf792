' Holds database checks and lookups for electronic-invoice generation. Each method builds a SQL
' string, quoting text with CStrSQL and dates with CDataSQL, and runs it through the inherited
' OpenRecordset or Execute helpers. Results come back as a Boolean return plus ByRef outputs. The
' methods share no state and can be called in any order. Some methods swallow exceptions and leave
' their result False, while others also pass the exception to GestErr.
Imports System.Data.Common


Partial Public Class CLDQQCOFE
    Inherits CLD__BASE

#Region "ENUM"

    ''' <summary>
    ''' Enumerativia a scopo generico
    ''' </summary>
    Enum EnumTipoCausali
        ''' <summary>
        ''' The explicit values 0 and 1 fix the numeric codes of the two causale kinds.
        ''' </summary>
        CAUSALI_FATTURA = 0
        CAUSALI_NOTACREDITO = 1
    End Enum

    ''' <summary>
    ''' With no explicit values, VB numbers these from zero, so Insert is 0 and Update is 1.
    ''' </summary>
    Enum EnumTipoOperazAggTabelleFatt
        Insert
        Update
    End Enum

#End Region

#Region "METODI"
    ''' <summary>
    ''' Cancella i record di controllo della consolle relativi all'istanza indicata
    ''' </summary>
    Public Overridable Function CancellaCheckFe(ByVal instid As Integer) As Boolean

        ' The result starts False and becomes True only when Execute does not throw.
        Dim bRet As Boolean
        Try
            Dim sSQL = "DELETE FROM LANBERIA_FE_CheckConsolle WHERE cc_instid=" & instid

            Execute(sSQL)
            ' True means only that the statement ran; a DELETE that matched no rows still returns
            ' True.
            bRet = True
        Catch ex As Exception

        End Try
        Return bRet
    End Function

    Public Overridable Function IsExistProt2(ByVal strDitta As String) As Boolean
        Dim bRet As Boolean
        Dim strSQL As String = ""
        Dim tbProtezioni As DataTable = Nothing
        Dim dw As DataRow = Nothing

        Try
            'verifico se esiste il campo sullo schema informazione per impedire eccezzioni in caso di ambienti diversi
            strSQL = "select * from sys.columns where  Name = N'ac_di2dich' And Object_ID = Object_ID(N'anaditac')"
            tbProtezioni = OpenRecordset(strSQL)
            If Not tbProtezioni Is Nothing And tbProtezioni.Rows.Count > 0 Then
                ' Any firm row flagged 'S' is enough to return True.
                strSQL = "select ac_di2dich from anaditac where  ac_di2dich='S' and codditt=" & CStrSQL(strDitta)
                tbProtezioni = OpenRecordset(strSQL)

                If Not tbProtezioni Is Nothing And tbProtezioni.Rows.Count > 0 Then
                    bRet = True
                    Return bRet
                End If

            End If
            ' Reached when the column is absent or no flagged row exists.
            bRet = False

        Catch ex As Exception

        End Try

        Return bRet
    End Function

    Public Overridable Function GetParamFE(ByVal strDitta As String, ByVal intAnno As Integer, ByVal strCodice As String, ByRef strValore As String, ByRef strDescrizione As String, ByRef strGruppo As String) As Boolean
        Dim bRet As Boolean
        Dim strSQL As String = ""
        Dim tbRecordSet As DataTable = Nothing
        Dim strMessage As String = ""
        Try
            ' The outputs are cleared before the query, so on any failure the caller gets three
            ' empty strings along with False.
            strValore = ""
            strDescrizione = ""
            strGruppo = ""

            strSQL = "select * from [LANBERIA_FE_Parametri] where codditt=" & CStrSQL(strDitta) & " and hh_codice=" & CStrSQL(strCodice)

            tbRecordSet = OpenRecordset(strSQL)

            ' When no parameter matches, Rows(0) throws; the catch then leaves the result False
            ' and the outputs empty.
            strValore = tbRecordSet.Rows(0)("hh_valore").ToString
            strDescrizione = tbRecordSet.Rows(0)("hh_descrizione").ToString
            strGruppo = tbRecordSet.Rows(0)("hh_gruppo").ToString

            bRet = True
        Catch ex As Exception

        End Try

        Return bRet

    End Function

    Public Overridable Function CheckPrinotBeforeGeneraFE(ByVal codditt As String, ByVal tipo As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal bModuloCOGEAttivo As Boolean, ByRef bPrinotOk As Boolean, ByRef strError As String) As Boolean
        Dim bRet As Boolean
        Dim strSQL As String = ""
        Dim tbRecordSet As DataTable = Nothing
        Dim strMessage As String = ""
        Dim bIsFatturaSenzaContabilizzazione As Boolean = False

        Try
            ' The error text is reset so that a True result always comes with an empty strError.
            strError = ""

            'CONTROLLO SE E' UNA AUTOFATTURA (un'autofattura viene trattata come fattura senza contabilizzazione)
            strSQL = "SELECT dbo.Fnc_LANBERIA_FE_IsAutoFattura (" & CStrSQL(codditt) & "," & CStrSQL(tipo) & "," & anno & "," & CStrSQL(serie) & "," & numero & ") As IsAutoFattura"
            tbRecordSet = OpenRecordset(strSQL)
            ' When this yields True the next query is skipped. For example, a self-invoice with
            ' the COGE module active calls Fnc_LANBERIA_FE_Conto with flags 'S','S','N'.
            bIsFatturaSenzaContabilizzazione = (NTSCStr(tbRecordSet.Rows(0)("IsAutofattura")) = "S")

            'CONTROLLO SE E' UNA FATTURA SENZA CONTABILIZZAZIONE
            If bIsFatturaSenzaContabilizzazione = False Then
                ' Only reached when the invoice is not a self-invoice. Either check sets the same
                ' flag, which is passed to Fnc_LANBERIA_FE_Conto as 'S' or 'N'.
                strSQL = "SELECT dbo.fnc_LANBERIA_FE_IsFatturaSenzaContabilizzazione (" & CStrSQL(codditt) & "," & CStrSQL(tipo) & "," & anno & "," & CStrSQL(serie) & "," & numero & ") As NoCont"

                tbRecordSet = OpenRecordset(strSQL)
                bIsFatturaSenzaContabilizzazione = (NTSCStr(tbRecordSet.Rows(0)("NoCont")) = "S")
            End If

            'Faccio il controllo sulla funzione di controllo solo nel caso che il modulo sia attivo, ma in caso contrario l'utente immetterà a mano la tipologia di contabilizzazione
            strSQL = "select * " & vbNewLine &
                     "from dbo.Fnc_LANBERIA_FE_Conto (" & CStrSQL(codditt) & "," & CStrSQL(tipo) & "," & anno & "," & CStrSQL(serie) & "," & numero &
                     "," & CStrSQL(IIf(bModuloCOGEAttivo, "S", "N")) &
                     "," & CStrSQL(IIf(bIsFatturaSenzaContabilizzazione, "S", "N")) &
                     ",'N')"

            tbRecordSet = OpenRecordset(strSQL)

            ' Only the presence of rows is checked; their content is not read.
            If tbRecordSet.Rows.Count = 0 Then
                bPrinotOk = False
            Else
                bPrinotOk = True
            End If

            ' True means the queries ran without error; whether the accounting entry is acceptable
            ' is reported separately in bPrinotOk.
            bRet = True

        Catch ex As Exception

            ' ex.ToString carries the full exception text, stack trace included, back to the
            ' caller.
            strError = ex.ToString

            bRet = False

        End Try

        Return bRet
    End Function

    Public Overridable Function GetRifOrdAcq(ByVal idBusiness As Integer, ByRef dttNewDAO As DataTable) As Boolean
        Dim bRet As Boolean
        Dim sSQL As String = ""

        Try
            ' The LEFT JOINs keep every order row for the document even when it has no line
            ' reference or DDT detail; the missing columns then come back as DBNull.
            sSQL = "SELECT " & vbNewLine &
                    "  DOA.* " & vbNewLine &
                    "  ,LOA.ID_RifNumeroLineaOrdAcq,LOA.RiferimentoNumeroLinea " & vbNewLine &
                    "  ,LDDT.ID_DatiDDT_Dett,LDDT.RiferimentoNumeroLinea " & vbNewLine &
                    "FROM " & vbNewLine &
                    "  LANBERIA_FE_DatiOrdineAcq DOA " & vbNewLine &
                    "LEFT JOIN " & vbNewLine &
                    "  LANBERIA_FE_RifNuLinOrdAcq LOA " & vbNewLine &
                    "ON " & vbNewLine &
                    "  DOA.ID_DatiGenerali = LOA.ID_DatiGenerali " & vbNewLine &
                    "  AND DOA.ID_DatiOrdineAcquisto = LOA.ID_DatiOrdineAcquisto " & vbNewLine &
                    "LEFT JOIN " & vbNewLine &
                    "  LANBERIA_FE_DatiDDT_Dett LDDT " & vbNewLine &
                    "ON " & vbNewLine &
                    "  LOA.ID_DatiGenerali=LDDT.ID_DatiGenerali " & vbNewLine &
                    "  AND LOA.RiferimentoNumeroLinea = LDDT.RiferimentoNumeroLinea " & vbNewLine &
                    "WHERE " & vbNewLine &
                    "   DOA.ID_DatiGenerali =" & idBusiness & " " & vbNewLine &
                    "ORDER BY DOA.ID_DatiGenerali , LOA.RiferimentoNumeroLinea , DOA.ID_DatiOrdineAcquisto "
            ' The caller's table reference is replaced by the new result.
            dttNewDAO = OpenRecordset(sSQL)

            bRet = True

        Catch ex As Exception

            ' On error the result stays False and dttNewDAO is not reassigned.
            GestErr(ex, Me)

        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Verifica le condizioni che stanno in LANBERIA_FE_CHECK che possono rendere inutilizzabile l'esecuzione della generazione delle fe
    ''' </summary>
    Public Overridable Function VerificaFEAttive(ByRef bloccaEsecuzione As Boolean, ByRef codditt As String, ByRef errMsg As String) As Boolean
        Dim retVal As Boolean
        Dim sSQL As String = ""
        Dim dttDAO As DataTable = Nothing
        Dim bEsecuzioneUtilizzabile As Boolean = True
        ' Both outputs are reset before the Try, so they have defined values even if the query
        ' fails.
        bloccaEsecuzione = False 'all'inizio non lo blocco
        errMsg = ""
        Try
            sSQL = "SELECT * FROM [dbo].[fnc_LANBERIA_FE_ATTIVE_CHECK] (" & CStrSQL(codditt) & ") "

            dttDAO = OpenRecordset(sSQL)


            ' With no rows the method returns True with an empty message, meaning nothing prevents
            ' generation.
            If Not dttDAO Is Nothing AndAlso dttDAO.Rows.Count > 0 Then
                'se c'è almeno un'istruzione che mi ha restituito dei valori
                For Each dr As DataRow In dttDAO.Rows

                    ' A single row with hh_ret -1 makes the whole result False. For example, rows
                    ' (0,0,"A") and (-1,0,"B") give False, bloccaEsecuzione False, and errMsg "A"
                    ' and "B" each followed by a newline.
                    If NTSCInt(dr("hh_ret")) = -1 Then
                        bEsecuzioneUtilizzabile = False
                    End If

                    If NTSCInt(dr("hh_bloccante")) = -1 Then
                        bloccaEsecuzione = True 'se anche solo un errore è bloccante allora blocco l'esecuzione
                    End If

                    ' Every row's message is appended, whatever its flags.
                    errMsg &= NTSCStr(dr("hh_errore")) & Environment.NewLine
                Next

            End If
            'eseguita la verifica

            retVal = bEsecuzioneUtilizzabile
        Catch ex As Exception
            ' After an exception the result is False and errMsg may hold only the messages
            ' gathered before the failure.
            GestErr(ex, Me)
        End Try
        Return retVal
    End Function

    Public Overridable Function GetCausale(ByVal codDitta As String, ByVal dtreg As DateTime, ByVal numreg As Integer, ByRef codiceCausale As Short) As Boolean
        Dim retVal As Boolean
        Dim sSQL As String
        Dim dtDAO As DataTable
        Dim bEsecuzioneUtilizzabile As Boolean = True
        Try
            ' DISTINCT can still return several causali for one registration; only the first row
            ' returned is used.
            sSQL = String.Format("Select  distinct(pn_causale) from prinot where codditt={0} and pn_datreg={1} and pn_numreg={2}",
                                 CStrSQL(codDitta), CDataSQL(dtreg), NTSCInt(numreg))

            dtDAO = OpenRecordset(sSQL)
            If dtDAO IsNot Nothing AndAlso dtDAO.Rows.Count > 0 Then
                ' Convert.ToInt16 throws on DBNull or on values outside the Short range; the catch
                ' then returns False.
                codiceCausale = Convert.ToInt16(dtDAO.Rows(0)("pn_causale"))
            End If

            ' With no rows, codiceCausale keeps the caller's value, yet the method still returns
            ' True.
            retVal = bEsecuzioneUtilizzabile
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
        Return retVal
    End Function

    Public Overridable Function VerificaNumeroDocumentoMax(ByVal codditt As String, ByVal strTipoDocumento As String, ByVal strSerie As String, ByVal nAnno As Integer, ByRef nNumDocMax As Integer) As Boolean

        Dim retVal As Boolean
        Dim sSQL As String
        Dim dtDAO As DataTable
        Dim bEsecuzioneUtilizzabile As Boolean = True
        Try
            ' Because ISNULL wraps the aggregate, the query returns exactly one row, and it holds
            ' 0 when no document exists for that type, series and year.
            sSQL = String.Format("select isnull(max(hh_numdoc),0) as numDocMax
                        from [dbo].[LANBERIA_FE_TestMag]
                        where codditt = {0}
	                        and hh_tipodocpn = {1}
	                        and hh_serie = {2}
	                        and hh_anno = {3}", CStrSQL(codditt), CStrSQL(strTipoDocumento), CStrSQL(strSerie), NTSCInt(nAnno))

            dtDAO = OpenRecordset(sSQL)

            ' nNumDocMax is changed only here, so after an exception it keeps the caller's value.
            If Not dtDAO Is Nothing AndAlso dtDAO.Rows.Count > 0 Then
                'se c'è almeno un'istruzione che mi ha restituito dei valori
                nNumDocMax = Convert.ToInt32(dtDAO.Rows(0)("numDocMax"))
            End If
            'eseguita la verifica

            retVal = bEsecuzioneUtilizzabile
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
        Return retVal
    End Function

    ''' <summary>
    ''' Returns True when at least one row in LANBERIA_FE_TestMag matches the firm, type, series,
    ''' year and number.
    ''' </summary>
    Public Overridable Function VerificaEsistenzaNumeroDocumento(ByVal codditt As String, ByVal strTipoDocumento As String, ByVal strSerie As String, ByVal nAnno As Integer, ByVal nNumdoc As Integer) As Boolean

        Dim retVal As Boolean
        Dim sSQL As String
        Dim dtDAO As DataTable
        Dim bEsecuzioneUtilizzabile As Boolean = False
        Try
            sSQL = String.Format("select *
                        from [dbo].[LANBERIA_FE_TestMag]
                        where codditt = {0}
	                        and hh_tipodocpn = {1}
	                        and hh_serie = {2}
	                        and hh_anno = {3}
                            and hh_numdoc = {4}", CStrSQL(codditt), CStrSQL(strTipoDocumento), CStrSQL(strSerie), NTSCInt(nAnno), NTSCInt(nNumdoc))

            dtDAO = OpenRecordset(sSQL)

            ' Duplicate matches are treated the same as a single match.
            If Not dtDAO Is Nothing AndAlso dtDAO.Rows.Count > 0 Then
                'se c'è almeno un'istruzione che mi ha restituito dei valori
                bEsecuzioneUtilizzabile = True
            End If
            'eseguita la verifica

            retVal = bEsecuzioneUtilizzabile
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
        Return retVal
    End Function

#End Region
End Class

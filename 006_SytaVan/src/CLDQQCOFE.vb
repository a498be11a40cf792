' Business layer for the electronic-invoice console: it checks that the console table exists and
' that the database compatibility level is high enough, then builds the list of invoice headers
' with computed flags and fills a DataSet for display. The selected rows are imported by calling a
' stored procedure once per row. All of those calls share one connection and one transaction, and
' the generated header ids are collected for the caller. After each import the CIG-required flag
' of that document is updated. A per-customer setting decides whether order data is duplicated
' into reception data.
Imports BNHHBUSF.BusinessClass
Imports BNLBMENU.My
Imports BNHHNTSP.BusinessClass
Imports DevExpress.Utils

Partial Public Class CLDQQCOFE
    Inherits CLD__BASE

    ''' <summary>
    ''' Already quoted and comma-separated, so it can be pasted directly inside a SQL IN (...) list.
    ''' </summary>
    Public Const STATI_ESITO_SIFONE_FATTURA_GIA_PRESA_IN_CONSEGNA_PA As String = "'C','T','P'"


    ''' <summary>
    ''' Status codes come in code/description pairs; the description is the text shown for the
    ''' matching code.
    ''' </summary>
    Public Const STATO_IMPORTATO_COD = "IMP"
    Public Const STATO_IMPORTATO_DESCR = "Importato"
    Public Const STATO_ARCHIVIATO_COD = "ARC"
    Public Const STATO_ARCHIVIATO_DESCR = "Fatt. generata e archiviata"

    Public Const STATO_FIRMATO_COD As String = "FIR"
    Public Const STATO_FIRMATO_DESCR As String = "Firmato"

    ''' <summary>
    ''' Sentinel code meaning no status filter, paired with the "(tutti)" description.
    ''' </summary>
    Public Const STATO_TUTTI_COD = "$$$"
    Public Const STATO_TUTTI_DESCR = "(tutti)"

    ''' <summary>
    ''' SQL LIKE wildcard; passed as tipoDoc to ApriDatiBusiness it matches every document type,
    ''' including null types, which the query turns into ''.
    ''' </summary>
    Public Const RICERCA_TIPO_DOC_TUTTI = "%"

    Public Const TIPOLOGIA_CLIENTE_TUTTI_DESCR = "(tutti)"
    ''' <summary>
    ''' Client-type codes; ApriDatiBusiness maps PR to 'P' and any other non-"all" code to 'A' when
    ''' filtering EXT.hh_tipo.
    ''' </summary>
    Public Const TIPOLOGIA_CLIENTE_PUBBLICO_COD = "PA"
    Public Const TIPOLOGIA_CLIENTE_PUBBLICO_DESCR = "Pubblico"
    Public Const TIPOLOGIA_CLIENTE_PRIVATO_COD = "PR"
    Public Const TIPOLOGIA_CLIENTE_PRIVATO_DESCR = "Privato"

    ''' <summary>
    ''' Names used for DataTables.
    ''' </summary>
    Public Const DT_IMPORT_RICERCA As String = "IMPORT_RICERCA"
    Public Const DT_IMPORT_SCARTI As String = "IMPORT_SCARTI"
    Public Const DT_CHECK_FE As String = "CHECK_FE"

    Private IsModuloCOGEEasyAttivoValue As Boolean = False
    ''' <summary>
    ''' The table counts as existing only if its structure can be read; a False result or any
    ''' exception both give False, so the caller never sees an error from this probe.
    ''' </summary>
    Public Overridable Function IsTabellaConsoleEsistente() As Boolean
        Dim dttemp As DataTable = Nothing

        Try
            If Not GetTableStructure(TABELLA_CONSOLE, False, dttemp, Nothing) Then Return False

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the compatibility_level of the current company database from sys.databases; a level
    ''' below 90 is rejected.
    ''' </summary>
    Public Overridable Function IsVersioneDBCompatibile() As Boolean
        Dim sSQL As String = ""
        Dim dtSetting As DataTable = Nothing

        Try
            sSQL = "SELECT compatibility_level " & _
                   "FROM sys.databases WHERE name = " & CLN__STD.CStrSQL(oApp.Db.Nome)
            dtSetting = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            ' If the database row is not found, nothing can be checked and the function falls
            ' through to True.
            If dtSetting.Rows.Count > 0 Then
                If CLN__STD.NTSCInt(dtSetting.Rows(0).Item(0)) < 90 Then
                    Return False
                End If
            End If
            Return True

        Catch ex As Exception
            ' After GestErr returns, the function ends without a Return, so VB yields the default
            ' False.
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Builds one SELECT over the invoice header table, enriched with registration data, type
    ''' labels, counts and customer extension data, and loads it into ds under the TABELLA_CONSOLE
    ''' table name. Returns True on success.
    ''' </summary>
    Public Overridable Function ApriDatiBusiness(ByVal codditt As String, ByVal anno As Integer, ByVal tipoDoc As String, _
                                                 ByVal daSerie As String, ByVal aSerie As String, _
                                                 ByVal daNumero As Integer, ByVal aNumero As Integer, _
                                                 ByVal daConto As Integer, ByVal aConto As Integer, ByVal daData As Date, ByVal aData As Date, _
                                                 ByVal idBusiness As Integer, ByVal filterquery As String, _
                                                 ByVal codTipologiaCliente As String, ByVal moduloCogeAttivo As Boolean, _
                                                 ByRef ds As DataSet) As Boolean

        Dim sSQL As String = ""
        Try

            ' xxallegati_obbligatorio is 'S' only for TD17/TD19 with subject type E or R.
            ' xx_chek_primanota is 'N' when a registration number exists and the type is in the
            ' TD16–TD23 list. Type '2' with TD16–TD19 is relabelled. The subqueries count CIG
            ' order rows and linked invoices, and take the first correction date.
            sSQL = "SELECT             " & _
                   " Case When hh_tipodocpn in ('TD17','TD19')   and anagra.an_tpsogiva in ('E','R') " & _
                   " then 'S' else 'N' end as xxallegati_obbligatorio , " & _
                   "isnull(anagra.an_tpsogiva,'')as xx_tipo_sogg_iva" & _
                   ",TM.tm_numregef as xx_numreg, TM.tm_datregef as xx_datareg, " & _
                   " CASE  " & _
                   " 	WHEN (tM.tm_numregef >0" & _
                   " and  FDG.TipoDocumento in('TD20', 'TD21','TD22','TD23','TD16', 'TD17','TD18','TD19')) " & _
                   " 		THEN 'N' " & _
                   " ELSE 'S' " & _
                   " END as xx_chek_primanota," & _
                   " F.*, 'N' AS xx_selezionato, " & _
                   " CASE " & _
                   "	WHEN ( TP.hh_tipork='2'	" & _
                   "AND FDG.TipoDocumento IN ('TD16','TD17','TD18','TD19') )  " & _
                   "  THEN 'Autofatture/Integrazione'		" & _
                   "            Else TP.hh_descr		" & _
                   "            End As xx_tipork ," & _
                   " ISNULL(EXTA.hh_tipo, EXT.hh_tipo) AS xx_tipo, " & _
                   "   (SELECT COUNT(*) " & _
                   "   FROM LANBERIA_FE_DatiOrdineAcq O " & _
                   "   WHERE O.Id_DatiGenerali = F.hh_Id_DatiGenerali " & _
                   "      AND RTRIM(IsNull(O.CodiceCig,'')) <> '' " & _
                   "       AND RTRIM(IsNull(IdDocumento,'')) <> '') AS xx_Righe_Cig, " & _
                   "   isnull(TM.tm_datdoc,F.hh_xxdatdoc) AS xx_datdoc  " & _
                   " ,isnull(ALG.NumAllegati,0) as xx_NumAllegati" & _
                   " ,FDG.TipoDocumento as xx_tipo_documento," & _
                   " isnull (FDG.mancata_ricezione,'N') as xx_mancata_ricezione  " & _
                   " , (SELECT COUNT(*) " & _
                   "   FROM LANBERIA_FE_DatiFattureColl DTC " & _
                   "   WHERE DTC.Id_DatiGenerali = F.hh_Id_DatiGenerali " & _
                   "    And RTRIM(IsNull(IdDocumento,'')) <> '') AS xx_Righe_FattCollegate" & _
                   " ,(		SELECT top 1 [Data]		FROM LANBERIA_FE_DatiFattureColl RETT		WHERE RETT.Id_DatiGenerali = F.hh_Id_DatiGenerali " & _
                   " And RTrim(IsNull(IdDocumento, '')) <> ''" & _
                   "			and  RTRIM(IsNull(RETT.ElementiRettificati, ''))<>'' " & _
                   "		) AS xx_Data_Rettifiche  " & _
                   ", ISNULL(anagra.an_descr1,'') AS xx_desc_contopn" & _
                   " " & ApriElencoFattElettrCampiAggiuntiviSelect() & _
                   "  FROM LANBERIA_FE_TestMag F  " & _
                   "  LEFT JOIN testmag TM on TM.codditt = F.codditt and TM.tm_tipork = F.hh_tipork  " & _
                   "      and TM.tm_anno = F.hh_anno and TM.tm_serie = F.hh_serie and TM.tm_numdoc = F.hh_numdoc " & _
                   "  LEFT OUTER JOIN LANBERIA_FE_TabTipork AS TP " & _
                   "      ON F.hh_tipodoc = TP.hh_tipork " & _
                   "   Left Join tabtpbf AS bf ON TM.codditt = bf.codditt And TM.tm_tipobf = bf.tb_codtpbf " & _
                   "   Left Join LANBERIA_FE_Parametri As pafe  " & _
                   "      On pafe.codditt = bf.codditt And pafe.hh_valore= cast(bf.tb_codtpbf as varchar(15))  " & _
                   "      And pafe.hh_codice in ('tipoBollaFatturaSelfBilling')" & _
                   "    Left Join LANBERIA_FE_Parametri As pafe2            " & _
                   "  On pafe2.codditt = bf.codditt            " & _
                   "   And pafe2.hh_codice = 'contoClienteDitta'" & _
                   "        And ISNUMERIC(rtrim(ltrim(pafe2.hh_valore)) + 'e0') = 1 " & _
                   "  OUTER APPLY dbo.Fnc_LANBERIA_FE_Conto(F.codditt,F.hh_tipork," & _
                   "F.hh_anno,F.hh_serie,F.hh_numdoc," & _
                   "" & CLN__STD.CStrSQL(IIf(moduloCogeAttivo, "S", "N")) & " ,CASE" & _
                   " WHEN (pafe.hh_valore Is Not null or dbo.fnc_LANBERIA_FE_IsAutofatturaOrIntegrazione(F.codditt, F.hh_tipork, F.hh_anno, F.hh_serie, F.hh_numdoc)='S')" & _
                   " THEN 'S' ELSE 'N' END " & _
                   " ,CASE " & _
                   "    WHEN hh_xxtipobf <> 0 " & _
                   "       THEN 'N'" & _
                   "    ELSE 'S'" & _
                   "    END) As CONTO" & _
                   "    Left Join LANBERIA_vw_AnagraExt EXT2" & _
                   "        On CONTO.codditt = EXT2.codditt" & _
                   "        AND ( " & _
                   "             ( hh_modulocogeattivo = 1" & _
                   " And CONTO.hh_conto = EXT2.hh_conto And CONTO.hh_conto = CONTO.hh_contotm) " & _
                   "          OR ( hh_modulocogeattivo = 0 And CONTO.hh_conto = EXT2.hh_conto)" & _
                   "       )" & _
                   "       And EXT2.hh_destdiv = CONTO.hh_destdiv" & _
                   "       And CONTO.hh_destdiv <> 0" & _
                   "       And EXT2.hh_stato = 'A' " & _
                   "    LEFT Join LANBERIA_vw_AnagraExt EXT" & _
                   "         On CONTO.codditt=EXT.codditt" & _
                   "         And CONTO.hh_conto = EXT.hh_conto" & _
                   "       And (" & _
                   "           (EXT2.codditt Is NULL And EXT.hh_destdiv = 0)" & _
                   "           Or (EXT2.codditt Is Not NULL And EXT.hh_destdiv = CONTO.hh_destdiv)" & _
                   "           )" & _
                   "       And EXT.hh_stato = 'A' " & _
                   "    LEFT Join LANBERIA_vw_AnagraExt EXTA" & _
                   "         On CONTO.codditt=EXTA.codditt" & _
                   "         AND (pafe.hh_valore Is Not null or  dbo.fnc_LANBERIA_FE_IsAutofatturaOrIntegrazione(F.codditt, F.hh_tipork, F.hh_anno, F.hh_serie, F.hh_numdoc)='S' )" & _
                   "       And EXTA.hh_conto = cast(pafe2.hh_valore as int)" & _
                   "       And EXTA.hh_stato = 'A' " & _
                   "  " & vbNewLine & _
                   "left Join " & vbNewLine & _
                   "   (select ID_DatiGenerali,count(ID_Allegati) as NumAllegati from LANBERIA_FE_Allegati group by ID_DatiGenerali) ALG " & vbNewLine & _
                   "on " & vbNewLine & _
                   "   F.hh_Id_DatiGenerali = ALG.ID_DatiGenerali " & vbNewLine & _
                   " " & vbNewLine & _
                   " left Join LANBERIA_FE_DatiGenerali FDG " & _
                   " on " & _
                   " F.hh_Id_DatiGenerali = FDG.ID_DatiGenerali " & _
                   " Left Join anagra on anagra.an_conto=hh_contopn and anagra.codditt=F.codditt "

            ' All ranges are inclusive BETWEENs. For example, daNumero 1 and aNumero 999999 keep
            ' every number in that span, and equal bounds select a single value.
            sSQL = sSQL & " WHERE F.codditt=" & CLN__STD.CStrSQL(codditt) & _
                      "   And F.hh_serie BETWEEN " & CLN__STD.CStrSQL(daSerie) & " And " & CLN__STD.CStrSQL(aSerie) & _
                      "   And F.hh_numdoc BETWEEN " & daNumero & " And " & aNumero & _
                      "   And F.hh_xxconto BETWEEN " & daConto & " And " & aConto & _
                      "   And F.hh_xxdatdoc BETWEEN " & CLN__STD.CDataSQL(daData) & " And " & CLN__STD.CDataSQL(aData) & _
                      "   And isnull(F.hh_tipodoc,'') Like " & CLN__STD.CStrSQL(tipoDoc)


            ' Zero means no filter, here on year and below on the header id.
            If anno <> 0 Then
                sSQL = sSQL & " And F.hh_anno=" & anno
            End If
            If idBusiness <> 0 Then
                sSQL = sSQL & " And F.hh_Id_DatiGenerali=" & idBusiness
            End If
            ' Example: "PR" becomes EXT.hh_tipo='P'; "PA" becomes 'A'. Because the condition is in
            ' the WHERE clause, rows without an EXT match are dropped whenever this filter is
            ' applied.
            If codTipologiaCliente <> TIPOLOGIA_CLIENTE_TUTTI_COD Then
                sSQL = sSQL & " And EXT.hh_tipo=" & CLN__STD.CStrSQL(IIf(codTipologiaCliente = TIPOLOGIA_CLIENTE_PRIVATO_COD, "P", "A").ToString())
            End If

            ' Appended verbatim after the last condition, so it must be a complete continuation of
            ' the WHERE clause, such as " And ...".
            If filterquery <> "" Then
                sSQL += filterquery
            End If


            ' Results land in ds under the TABELLA_CONSOLE table name.
            ds = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, TABELLA_CONSOLE, Nothing, Nothing)

            Return True

        Catch ex As Exception
            ' As above, if GestErr returns, the function yields False.
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' The text is spliced into the SELECT right after xx_desc_contopn, so any extra columns must
    ''' start with a comma. The default " " adds nothing.
    ''' </summary>
    Public Overridable Function ApriElencoFattElettrCampiAggiuntiviSelect() As String
        Return CLN__STD.NTSCStr(Me.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "LANBERIA_ElencoCampiAggiuntivi", " ", " ", " "))
    End Function

    ''' <summary>
    ''' Returns True when the account of the given document appears in the comma-separated customer
    ''' list stored in the settings. ImportFatture uses the result to decide whether order data is
    ''' copied into reception data.
    ''' </summary>
    Public Overridable Function DuplicaDatiSezioneOrdineInDatiSezioneRicez(codditt As String, tipork As String, anno As Integer, serie As String, numero As Integer) As Boolean
        Dim sSQL As String = ""
        Dim dtTestMag As DataTable = Nothing
        ' Starts at -1, so a missing document matches only if -1 itself is in the list.
        Dim conto As Integer = -1
        Dim lListaCodCliDuplicaDatiOrdInDatiRicez As New List(Of Integer)
        Dim trovatoCodCli As Boolean = False
        Try

            ' Each entry is trimmed and converted with NTSCInt, so "12, 34" gives the accounts 12
            ' and 34.
            Dim arrCli() As String = CLN__STD.NTSCStr(Me.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "ListaCliDuplicaDatiOrdInDatiRicez", " ", " ", " ")).Trim.Split(","c)

            For Each item In arrCli
                lListaCodCliDuplicaDatiOrdInDatiRicez.Add(CLN__STD.NTSCInt(item.Trim))
            Next

            sSQL = "SELECT tm_conto" &
                   " FROM testmag" &
                   " WHERE codditt=" & CLN__STD.CStrSQL(codditt) &
                   " And tm_tipork=" & CLN__STD.CStrSQL(tipork) &
                   " And tm_anno=" & anno &
                   " And tm_serie=" & CLN__STD.CStrSQL(serie) &
                   " And tm_numdoc=" & numero

            ' Looks up the customer account of the document identified by company, type, year,
            ' series and number.
            dtTestMag = Me.OpenRecordset(sSQL, CLE__APP.DBTIPO.DBAZI, Nothing)
            If dtTestMag.Rows.Count > 0 Then
                conto = CLN__STD.NTSCInt(dtTestMag.Rows(0)("tm_conto"))
            End If

            ' Linear search stopping at the first equal account; duplicate entries in the list
            ' make no difference.
            For Each item In lListaCodCliDuplicaDatiOrdInDatiRicez
                If item = conto Then
                    trovatoCodCli = True
                    Exit For
                End If
            Next
            Return trovatoCodCli
        Catch ex As Exception
            ' If GestErr returns, the function yields False, and the caller passes "N" to the
            ' stored procedure.
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Imports every row of drRows through SP_LANBERIA_FE_faggiorna on a single connection and
    ''' transaction. Each generated header id is appended to l_idDatiGenerali. Any failure rolls
    ''' back the whole batch, including rows already processed, and makes the function return False
    ''' through the catch block.
    ''' </summary>
    Public Overridable Function ImportFatture(sStringaDescrRigaVuota As String, bmoduloCOGEAttivo As Boolean, bmoduloCONAIAttivo As Boolean, bForzaScadSaldate As Boolean, bPopolaBeneficiario As Boolean, bAddNoteADescrRiga As Boolean, drRows() As DataRow, ByRef l_idDatiGenerali As List(Of Integer)) As Boolean
        Dim sSQL As String = ""
        Dim dr As DataRow = Nothing
        Dim cn As Common.DbConnection = Nothing
        Dim cmd As Data.Common.DbCommand = Nothing
        Dim factory As Common.DbProviderFactory = Nothing
        Dim bDuplicaDatiOrdineInDatiRicez As Boolean = False
        Dim checkCIG As String

        Try

            ' The factory, the connection and the open transaction are shared by every command in
            ' the loop, so all rows commit or roll back together.
            factory = Me.GetFactory(CLE__APP.DBTIPO.DBAZI)
            cn = ApriDB(CLE__APP.DBTIPO.DBAZI)
            ApriTrans(cn)

            ' A value of "S" (any case) forces every imported document's CIG flag to 'N'; any
            ' other value derives the flag from tm_tipo.
            checkCIG = CLN__STD.NTSCStr(GetSettingBus("BNQQCOFE", "OPZIONI", ".", "TNET_DeselezionaSpuntaCig", " ", " ", "N"))

            For Each dr In drRows

                ' Computed per row before the command is built, because it feeds the
                ' @DuplicaDatiOrdineInDatiRicezione parameter.
                bDuplicaDatiOrdineInDatiRicez = DuplicaDatiSezioneOrdineInDatiSezioneRicez(CLN__STD.NTSCStr(dr("codditt")), CLN__STD.NTSCStr(dr("tm_tipork")), CLN__STD.NTSCInt(dr("tm_anno")), CLN__STD.NTSCStr(dr("tm_serie")), CLN__STD.NTSCInt(dr("tm_numdoc")))

                ' A fresh command is created for each row, so parameters never carry over between
                ' documents.
                cmd = factory.CreateCommand()
                cmd.CommandType = CommandType.StoredProcedure
                cmd.CommandText = "SP_LANBERIA_FE_faggiorna"
                cmd.Parameters.Add(CreateParam(factory, "@codditt", DbType.String, 12, CLN__STD.NTSCStr(dr("codditt"))))
                cmd.Parameters.Add(CreateParam(factory, "@tipork", DbType.String, 1, CLN__STD.NTSCStr(dr("tm_tipork"))))
                cmd.Parameters.Add(CreateParam(factory, "@anno", DbType.Int32, 0, CLN__STD.NTSCStr(dr("tm_anno"))))
                cmd.Parameters.Add(CreateParam(factory, "@serie", DbType.String, 3, CLN__STD.NTSCStr(dr("tm_serie"))))
                cmd.Parameters.Add(CreateParam(factory, "@numdoc", DbType.Int32, 0, CLN__STD.NTSCStr(dr("tm_numdoc"))))
                ' Operation code "I" is passed with both re-elaboration flags off.
                cmd.Parameters.Add(CreateParam(factory, "@Operaz", DbType.String, 1, "I"))
                cmd.Parameters.Add(CreateParam(factory, "@Rielab_DatiCig", DbType.String, 1, "N"))
                cmd.Parameters.Add(CreateParam(factory, "@Rielab_DatiBollo", DbType.String, 1, "N"))
                cmd.Parameters.Add(CreateParam(factory, "@ForzaScadSaldate", DbType.String, 1, IIf(bForzaScadSaldate, "S", "N").ToString()))
                ' Sent as 0 and switched to InputOutput below, so the procedure can return the
                ' header id it produced.
                cmd.Parameters.Add(CreateParam(factory, "@Id_DatiGenerali", DbType.Int32, 0, 0))
                cmd.Parameters.Add(CreateParam(factory, "@PopolazioneBeneficiario", DbType.String, 1, CLN__STD.NTSCStr(IIf(bPopolaBeneficiario, "S", "N"))))
                cmd.Parameters.Add(CreateParam(factory, "@AddNoteADescr", DbType.String, 1, CLN__STD.NTSCStr(IIf(bAddNoteADescrRiga, "S", "N"))))
                cmd.Parameters.Add(CreateParam(factory, "@DuplicaDatiOrdineInDatiRicezione", DbType.String, 1, CLN__STD.NTSCStr(IIf(bDuplicaDatiOrdineInDatiRicez, "S", "N"))))

                cmd.Parameters.Add(CreateParam(factory, "@moduloCOGEAttivo", DbType.String, 1, CLN__STD.NTSCStr(IIf(bmoduloCOGEAttivo, "S", "N"))))
                cmd.Parameters.Add(CreateParam(factory, "@StringaDescrRigaVuota", DbType.String, 50, sStringaDescrRigaVuota))
                cmd.Parameters.Add(CreateParam(factory, "@moduloCONAIAttivo", DbType.String, 1, CLN__STD.NTSCStr(IIf(bmoduloCONAIAttivo, "S", "N"))))
                'PR170 - Gestione fatture importate a mano


                cmd.Parameters.Add(CreateParam(factory, "@DocumentoDaPrimaNota", DbType.String, 1, IIf(CLN__STD.NTSCInt(dr("tm_tipobf")) = 0, "S", "N")))
                ' The following parameters carry the data of the row itself; the flag just above
                ' is "S" when tm_tipobf is 0.
                cmd.Parameters.Add(CreateParam(factory, "@TipoDocumentoDaPrimaNota", DbType.String, 4, CLN__STD.NTSCStr(dr("hh_td"))))
                cmd.Parameters.Add(CreateParam(factory, "@ContoCedPrestatoreDaPrimaNota", DbType.Int32, 0, CLN__STD.NTSCStr(dr("hh_contoCedPrest"))))
                cmd.Parameters.Add(CreateParam(factory, "@DataDocumentoDaPrimaNota", DbType.DateTime, 0, CLN__STD.NTSCDate(dr("tm_datdoc"))))
                cmd.Parameters.Add(CreateParam(factory, "@TotaleDocumentoDaPrimaNota", DbType.Currency, 0, CLN__STD.NTSCStr(dr("hh_totaledoc"))))
                cmd.Parameters.Add(CreateParam(factory, "@DataRegistrazioneDaPrimaNota", DbType.DateTime, 0, CLN__STD.NTSCDate(dr("hh_datreg"))))
                cmd.Parameters.Add(CreateParam(factory, "@NumeroRegistrazioneDaPrimaNota", DbType.Int32, 0, CLN__STD.NTSCStr(dr("hh_numreg"))))


                ' Must be set before execution, or the procedure's output value would not be read
                ' back.
                cmd.Parameters("@Id_DatiGenerali").Direction = ParameterDirection.InputOutput


                ' -1 is the failure signal. The transaction is rolled back and the connection
                ' closed here, then the exception is handled by the catch block, which re-checks
                ' both before reporting.
                If Me.ExecuteSP(cmd, CLE__APP.DBTIPO.DBAZI, cn) = -1 Then
                    'Errore. Annullo tutto e mi fermo
                    If IsInTrans Then
                        AnnullaTrans()
                    End If
                    cn.Close()
                    Throw New NTSException(oApp.Tr(Me, 0, "Si è verificato un errore - Routine: InserisciFatture"))
                End If
                Dim idDatiGenerali As Integer = 0
                ' The id is collected only when the procedure returned a non-null integer, so the
                ' list can hold fewer ids than the number of rows.
                If IsDBNull(cmd.Parameters("@Id_DatiGenerali").Value) = False _
                AndAlso Integer.TryParse(cmd.Parameters("@Id_DatiGenerali").Value.ToString(), idDatiGenerali) Then
                    l_idDatiGenerali.Add(idDatiGenerali)
                End If

                'PR525 - Gestione CIG - inizio
                If checkCIG.ToUpper <> "S" Then
                    ' The flag is 'N' when tm_tipo is "P" and 'S' otherwise, and the target header
                    ' is located by the document key.
                    sSQL = "UPDATE LANBERIA_FE_TestMag " & _
                            "  SET hh_obbl_CIG = " & CLN__STD.CStrSQL(IIf(CLN__STD.NTSCStr(dr("tm_tipo")) = "P", "N", "S")) & _
                            " WHERE codditt =" & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dr("codditt"))) & _
                            "  AND hh_tipork =" & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dr("tm_tipork"))) & _
                            "  AND hh_anno =" & CLN__STD.NTSCInt(dr("tm_anno")) & _
                            "  AND hh_serie =" & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dr("tm_serie"))) & _
                            "  AND hh_numdoc =" & CLN__STD.NTSCInt(dr("tm_numdoc"))
                    ' For tm_tipobf 0 the update targets the header by its returned id instead. If
                    ' no id came back, idDatiGenerali stays 0 and the condition becomes
                    ' hh_Id_DatiGenerali=0.
                    If CLN__STD.NTSCInt(dr("tm_tipobf")) = 0 Then 'redmine #30268 - agg hh_Id_DatiGenerali per non sovrascrivere PrimaNota solo per i DDT
                        sSQL = String.Format("UPDATE LANBERIA_FE_TestMag
                                       SET hh_obbl_CIG = {0}
                                       WHERE hh_Id_DatiGenerali={1}",
                                        CLN__STD.CStrSQL(IIf(CLN__STD.NTSCStr(dr("tm_tipo")) = "P", "N", "S")),
                                        idDatiGenerali)
                    End If
                Else
                    ' Same targeting rule as the branch above, but the flag is always 'N'.
                    sSQL = "UPDATE LANBERIA_FE_TestMag " & _
                       "  SET hh_obbl_CIG = 'N'" & _
                       " WHERE codditt =" & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dr("codditt"))) & _
                       "  AND hh_tipork =" & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dr("tm_tipork"))) & _
                       "  AND hh_anno =" & CLN__STD.NTSCInt(dr("tm_anno")) & _
                       "  AND hh_serie =" & CLN__STD.CStrSQL(CLN__STD.NTSCStr(dr("tm_serie"))) & _
                       "  AND hh_numdoc =" & CLN__STD.NTSCInt(dr("tm_numdoc"))
                    If CLN__STD.NTSCInt(dr("tm_tipobf")) = 0 Then
                        sSQL = String.Format("UPDATE LANBERIA_FE_TestMag
                                       SET hh_obbl_CIG = 'N'
                                       WHERE hh_Id_DatiGenerali={0}",
                                       idDatiGenerali)
                    End If
                End If

                ' Runs on the shared connection, so this update is part of the same transaction as
                ' the procedure call.
                Me.Execute(sSQL, CLE__APP.DBTIPO.DBAZI, cn)

                'PR525 - Gestione CIG - fine


            Next

            ' Commits only after every row has been imported and flagged.
            ChiudiTrans()
            Return True

        Catch ex As Exception
            ' Rolls back whatever the loop had done, then closes the connection only if it is
            ' still open, since the failure path above may already have closed it.
            If IsInTrans Then
                AnnullaTrans()
            End If
            If cn IsNot Nothing AndAlso cn.State = ConnectionState.Open Then
                cn.Close()
            End If
            CLN__STD.GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Convenience overload: it forwards every argument unchanged and passes Nothing for the three
    ''' extra arguments of the longer overload, which fall between dtAllegati and strErrore.
    ''' </summary>
    Public Overridable Function GetTabelleFatturazione(idBusiness As Integer, ByRef drTestmag As DataRow, ByRef drDatiGenerali As DataRow, ByRef dtLineeDett As DataTable, ByRef dtRiepilogo As DataTable, ByRef dtCassaPrev As DataTable, ByRef dtScontiTesta As DataTable, ByRef dtOrdine As DataTable, ByRef dtContratto As DataTable, ByRef dtConvenzione As DataTable, ByRef dtRicezione As DataTable, ByRef dtFattColleg As DataTable, ByRef dtSal As DataTable, ByRef dtDdt As DataTable, ByRef dtTrasp As DataTable, ByRef dtDatiPagamento As DataTable, ByRef dtAllegati As DataTable, ByRef strErrore As String) As Boolean


        Return GetTabelleFatturazione(idBusiness, drTestmag, drDatiGenerali, dtLineeDett, dtRiepilogo, dtCassaPrev, dtScontiTesta, dtOrdine, dtContratto, dtConvenzione, dtRicezione, dtFattColleg, dtSal, dtDdt, dtTrasp, dtDatiPagamento, dtAllegati, Nothing, Nothing, Nothing, strErrore)

    End Function


End Class

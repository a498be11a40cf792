' Stores parts of an electronic invoice, namely payment details and attachments, in LANBERIA_FE_*
' tables, and reads back invoice header, lines, VAT summary, competence periods, parameters and
' posting-model rows for prima nota. Each insert works out its own per-invoice sequence number
' inside a single INSERT...SELECT. The attachment inserts run on the class's traDb transaction, so
' a transaction opened on the same connection must already be in place when they are called.
' GetIDDatiGenerali turns an invoice file name and SDI id into the ID_DatiGenerali key that the
' readers take as input. Most methods catch exceptions and return False, copying the message into
' msg where they have one.
Imports SytaVan.CLN__STD
Imports System.Windows.Forms
Imports SytaVan.CLDHHFELIN
Imports SytaVan.CLE__APP
Imports SytaVan.CLD__DATIPERSONA

Imports zalvoLia
Imports NTSConvPdf
Imports FattElettr_1_2_1
Imports SytaVan.CLDCPRIN
Imports System.Linq

Partial Public Class CLDHHBUSF
    Inherits CLD__BASE

    ''' <summary>
    ''' Adds one payment-detail row under the given header and payment ids. Returns True only when
    ''' Execute completes. Any exception leaves its text in msg and returns False.
    ''' </summary>
    Public Overridable Function Insert_DettaglioPagamento(ByVal objDettPagamento As FattElettr_1_2_1.DettaglioPagamentoType,
                                        ByVal conn As System.Data.Common.DbConnection,
                                        ByVal idDatiGenerali As Integer,
                                          ByVal idDatiPagamento As Integer,
                                        ByRef msg As String) As Boolean

        Dim retval As Boolean

        Dim mySql As String = ""
        ' Every optional date and the days field start as the SQL literal NULL and are replaced
        ' only when the source holds a value, so absent elements are stored as NULL rather than as
        ' a default date or zero.
        Dim datariferimentoTermini As String = "NULL"
        Dim dataScadenzaPagamento As String = "NULL"
        Dim dataLimitePagamentoAnticipato As String = "NULL"
        Dim dataDecorrenzaPenale As String = "NULL"
        Dim GiorniTerminiPagamento As String = "NULL"

        Try

            ' Date.MinValue stands for an unset date in the payment object, so such dates keep the
            ' NULL literal.
            If objDettPagamento.DataRiferimentoTerminiPagamento <> Date.MinValue Then
                datariferimentoTermini = CDataSQL(objDettPagamento.DataRiferimentoTerminiPagamento)
            End If

            If objDettPagamento.DataScadenzaPagamento <> Date.MinValue Then
                dataScadenzaPagamento = CDataSQL(objDettPagamento.DataScadenzaPagamento)
            End If

            If objDettPagamento.DataLimitePagamentoAnticipato <> Date.MinValue Then
                dataLimitePagamentoAnticipato = CDataSQL(objDettPagamento.DataLimitePagamentoAnticipato)
            End If

            If objDettPagamento.DataDecorrenzaPenale <> Date.MinValue Then
                dataDecorrenzaPenale = CDataSQL(objDettPagamento.DataDecorrenzaPenale)
            End If

            ' When a days value is present it is converted to Short and clamped to 0..999. For
            ' example, 1200 is stored as 999 and -5 as 0.
            If objDettPagamento.GiorniTerminiPagamento <> Nothing Then

                Dim giorni As Short = NTSCShort(objDettPagamento.GiorniTerminiPagamento)
                If giorni > 999 Then
                    giorni = 999
                ElseIf giorni < 0 Then
                    giorni = 0
                End If

                GiorniTerminiPagamento = giorni.ToString()

            End If

            ' ID_DettaglioPagamento is max+1 over the rows sharing ID_DatiGenerali, not
            ' ID_DatiPagamento. With existing ids 1 and 2 the new row gets 3; with none, isnull
            ' gives 0 and the row gets 1. The aggregate SELECT has no GROUP BY, so it yields
            ' exactly one row even on an empty match and exactly one row is inserted.
            mySql = "INSERT INTO LANBERIA_FE_DettPagamento(" &
                    "ID_DatiGenerali,ID_DatiPagamento,ID_DettaglioPagamento,Beneficiario,ModalitaPagamento   " &
                    ",DataRiferimentoTerminiPagamento,GiorniTerminiPagamento,DataScadenzaPagamento,ImportoPagamento,CodUfficioPostale   " &
                    ",CognomeQuietanzante,NomeQuietanzante,CFQuietanzante,TitoloQuietanzante,IstitutoFinanziario,IBAN,ABI,CAB,BIC   " &
                    ",ScontoPagamentoAnticipato,DataLimitePagamentoAnticipato,PenalitaPagamentiRitardati,DataDecorrenzaPenale,CodicePagamento) " &
                    "SELECT " &
                    idDatiGenerali & ", " & idDatiPagamento & ", isnull(max(ID_DettaglioPagamento),0) + 1, " & CStrSQL(NTSCStr(objDettPagamento.Beneficiario)) & "," & CStrSQL(NTSCStr(objDettPagamento.ModalitaPagamento)) & "," & datariferimentoTermini & "," & GiorniTerminiPagamento & ", " & dataScadenzaPagamento & "," & CDblSQL(NTSCDec(objDettPagamento.ImportoPagamento)) & "," & CStrSQL(NTSCStr(objDettPagamento.CodUfficioPostale)) & "," & CStrSQL(NTSCStr(objDettPagamento.CognomeQuietanzante)) & "," & CStrSQL(NTSCStr(objDettPagamento.NomeQuietanzante)) & "," & CStrSQL(NTSCStr(objDettPagamento.CFQuietanzante)) & "," & CStrSQL(NTSCStr(objDettPagamento.TitoloQuietanzante)) & "," & CStrSQL(NTSCStr(objDettPagamento.IstitutoFinanziario)) & "," & CStrSQL(NTSCStr(objDettPagamento.IBAN)) & "," & CStrSQL(NTSCStr(objDettPagamento.ABI)) & "," & CStrSQL(NTSCStr(objDettPagamento.CAB)) & "," & CStrSQL(NTSCStr(objDettPagamento.BIC)) & "," & CDblSQL(NTSCDec(objDettPagamento.ScontoPagamentoAnticipato)) & ", " & dataLimitePagamentoAnticipato & "," & CDblSQL(NTSCDec(objDettPagamento.PenalitaPagamentiRitardati)) & "," & dataDecorrenzaPenale & ", " & CStrSQL(NTSCStr(objDettPagamento.CodicePagamento)) & " " &
                    "FROM LANBERIA_FE_DettPagamento WHERE ID_DatiGenerali = " & idDatiGenerali

            ' The statement runs through the base Execute helper on the supplied connection.
            Execute(mySql, , conn)
            retval = True

        Catch ex As Exception
            msg = ex.Message
            retval = False
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Same row layout and numbering as Insert_Allegati, but takes the attachment type of the
    ''' simplified invoice schema.
    ''' </summary>
    Public Overridable Function Insert_AllegatiFSM10(ByVal objAllegati As FattElettr_Semplificata_1_0_1.AllegatiType,
                                       ByVal conn As System.Data.Common.DbConnection,
                                    ByVal idDatiGenerali As Integer,
                                       ByRef msg As String) As Boolean
        Dim retval As Boolean

        Dim mySql As String = ""

        Try

            ' ID_Allegati is numbered max+1 per invoice, e.g. the first attachment gets 1 and the
            ' next gets 2. Attachment_path is stored as NULL, and the binary content goes through
            ' the @allegato parameter instead of being concatenated into the text.
            mySql = "INSERT INTO LANBERIA_FE_Allegati(" &
                    "ID_DatiGenerali, ID_Allegati, NomeAttachment, AlgoritmoCompressione   " &
                    ",FormatoAttachment, DescrizioneAttachment, Attachment_path, Attachment) " &
                    "SELECT " &
                    idDatiGenerali & ", isnull(max(ID_Allegati),0) + 1, " & CStrSQL(NTSCStr(objAllegati.NomeAttachment)) & "," & CStrSQL(NTSCStr(objAllegati.AlgoritmoCompressione)) & "," & CStrSQL(NTSCStr(objAllegati.FormatoAttachment)) & "," & CStrSQL(NTSCStr(objAllegati.DescrizioneAttachment)) & ", " &
                    "NULL, @allegato " &
                    "FROM LANBERIA_FE_Allegati WHERE ID_DatiGenerali = " & idDatiGenerali

            ' Casting conn requires a SqlConnection. Any other DbConnection type throws
            ' InvalidCastException, which is caught below and returned as False with msg set.
            Dim cmd As New System.Data.SqlClient.SqlCommand(mySql, CType(conn, System.Data.SqlClient.SqlConnection))
            ' SqlClient refuses to execute a command that has no Transaction while its connection
            ' has a pending local transaction, so traDb must be attached. When traDb is Nothing
            ' the command runs outside any transaction.
            cmd.Transaction = CType(traDb, System.Data.SqlClient.SqlTransaction)
            cmd.Parameters.Add("@allegato", SqlDbType.VarBinary).Value = objAllegati.Attachment
            cmd.ExecuteNonQuery()
            cmd.Dispose()
            retval = True

        Catch ex As Exception
            msg = ex.Message
            retval = False
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Inserts one attachment from the full invoice schema into LANBERIA_FE_Allegati. The binary
    ''' content is sent as a VarBinary parameter and the header id as a literal.
    ''' </summary>
    Public Overridable Function Insert_Allegati(ByVal objAllegati As FattElettr_1_2_1.AllegatiType,
                                       ByVal conn As System.Data.Common.DbConnection,
                                    ByVal idDatiGenerali As Integer,
                                       ByRef msg As String) As Boolean
        Dim retval As Boolean

        Dim mySql As String = ""

        Try

            mySql = "INSERT INTO LANBERIA_FE_Allegati(" &
                    "ID_DatiGenerali, ID_Allegati, NomeAttachment, AlgoritmoCompressione   " &
                    ",FormatoAttachment, DescrizioneAttachment, Attachment_path, Attachment) " &
                    "SELECT " &
                    idDatiGenerali & ", isnull(max(ID_Allegati),0) + 1, " & CStrSQL(NTSCStr(objAllegati.NomeAttachment)) & "," & CStrSQL(NTSCStr(objAllegati.AlgoritmoCompressione)) & "," & CStrSQL(NTSCStr(objAllegati.FormatoAttachment)) & "," & CStrSQL(NTSCStr(objAllegati.DescrizioneAttachment)) & ", " &
                    "NULL, @allegato " &
                    "FROM LANBERIA_FE_Allegati WHERE ID_DatiGenerali = " & idDatiGenerali

            ' Needs a SqlConnection and, when one is open, the traDb transaction on that same
            ' connection. Otherwise execution throws, and the result is False with the error in
            ' msg.
            Dim cmd As New System.Data.SqlClient.SqlCommand(mySql, CType(conn, System.Data.SqlClient.SqlConnection))
            cmd.Transaction = CType(traDb, System.Data.SqlClient.SqlTransaction)
            cmd.Parameters.Add("@allegato", SqlDbType.VarBinary).Value = objAllegati.Attachment
            cmd.ExecuteNonQuery()
            cmd.Dispose()
            retval = True

        Catch ex As Exception
            msg = ex.Message
            retval = False
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Resolves the header id from the invoice file name and SDI id. Only the first matching row is
    ''' used. When nothing matches, idDatiGenerali is left untouched and the result is still True,
    ''' so callers must preset it to a value they can recognise as not found.
    ''' </summary>
    Public Overridable Function GetIDDatiGenerali(ByVal nomefattura As String, ByVal idSdi As String, ByRef idDatiGenerali As Integer, ByRef msg As String) As Boolean
        Dim retval As Boolean

        Dim mySql As String = ""
        Dim dtWrk As DataTable = Nothing

        Try

            mySql = "select ie_Id_DatiGenerali  " &
                    " From LANBERIA_FEPA_Fatture  " &
                    " where ie_nome_fattura = " & CStrSQL(NTSCStr(nomefattura)) & "  " &
                    " And ie_id_sdi = " & CStrSQL(NTSCStr(idSdi))

            dtWrk = Me.OpenRecordset(mySql)

            If dtWrk.Rows.Count <> 0 Then
                idDatiGenerali = NTSCInt(dtWrk.Rows(0)("ie_Id_DatiGenerali"))
            End If

            retval = True

        Catch ex As Exception
            msg = ex.Message
            retval = False
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Loads every line row of the invoice. On success the ByRef table is replaced by the one
    ''' returned from OpenRecordset. On failure it keeps the empty table created here, or the
    ''' caller's table, and False is returned with no message.
    ''' </summary>
    Public Overridable Function GetDettagli(ByVal idDatiGenerali As Integer, ByRef dtDettagli As DataTable) As Boolean
        Dim retval As Boolean

        Dim mySql As String = ""

        Try

            If dtDettagli Is Nothing Then dtDettagli = New DataTable

            mySql = "select * from LANBERIA_FE_DettLinee where ID_DatiGenerali = " & idDatiGenerali

            dtDettagli = Me.OpenRecordset(mySql)

            retval = True

        Catch ex As Exception
            retval = False
        End Try
        Return retval
    End Function

    ''' <summary>
    ''' Loads the header row of the invoice, with the same replace-on-success and
    ''' no-message-on-failure behaviour as GetDettagli.
    ''' </summary>
    Public Overridable Function GetDatiGenerali(ByVal idDatiGenerali As Integer, ByRef dtDatiGenerali As DataTable) As Boolean
        Dim retval As Boolean

        Dim mySql As String = ""

        Try

            If dtDatiGenerali Is Nothing Then dtDatiGenerali = New DataTable

            mySql = "select * from LANBERIA_FE_DatiGenerali where ID_DatiGenerali = " & idDatiGenerali

            dtDatiGenerali = Me.OpenRecordset(mySql)

            retval = True

        Catch ex As Exception
            retval = False
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Loads the VAT summary rows of the invoice in the same way as GetDettagli.
    ''' </summary>
    Public Overridable Function GetDatiRiepilogo(ByVal idDatiGenerali As Integer, ByRef dtDatiRiepilogo As DataTable) As Boolean
        Dim retval As Boolean

        Dim mySql As String = ""

        Try

            If dtDatiRiepilogo Is Nothing Then dtDatiRiepilogo = New DataTable

            mySql = "select * from LANBERIA_FE_DatiRiepilogo where ID_DatiGenerali = " & idDatiGenerali

            dtDatiRiepilogo = Me.OpenRecordset(mySql)

            retval = True

        Catch ex As Exception
            retval = False
        End Try
        Return retval
    End Function
    ''' <summary>
    ''' Checks whether the VAT number or the fiscal code identifies exactly one active customer
    ''' ('C', status 'A') of the current company. isCliente is only ever set to True here, so the
    ''' caller must initialise it. The result is True unless a query or a Trim on a Nothing argument
    ''' throws, in which case strErrore is set.
    ''' </summary>
    Public Overridable Function FattElettr_Console_IsCliente(ByVal dittaCorrente As String, ByVal codicefiscale As String, ByVal partitaiva As String, ByRef isCliente As Boolean, ByRef warning As String, ByRef strErrore As String) As Boolean

        Dim retval As Boolean
        Dim mySql As String = ""
        Dim dtValue As New DataTable
        Dim dtValueCf As New DataTable

        warning = ""
        Try
            ' Each lookup runs only for a non-blank identifier, and both values are trimmed on
            ' both sides. A skipped lookup leaves its empty table with zero rows.
            If Not partitaiva.Trim = "" Then
                'Cerca se esiste un cliente con la stessa partita iva
                mySql = "SELECT an_conto, an_descr1 FROM anagra WHERE " &
                        "codditt = " & CStrSQL(dittaCorrente) & " AND " &
                        "an_tipo = 'C' and an_status = 'A' AND " &
                        "rtrim(ltrim(an_pariva)) = " & CStrSQL(partitaiva.Trim())
                dtValue = Me.OpenRecordset(mySql)

            End If

            If Not codicefiscale.Trim = "" Then
                mySql = "SELECT  an_conto, an_descr1 FROM anagra WHERE " &
                        "codditt = " & CStrSQL(dittaCorrente) & " AND " &
                        "an_tipo = 'C' and an_status = 'A' AND " &
                        "rtrim(ltrim(an_codfis)) = " & CStrSQL(codicefiscale.Trim())
                dtValueCf = Me.OpenRecordset(mySql)

            End If

            ' A unique VAT match takes precedence, then a unique fiscal-code match. For example, 2
            ' VAT rows and 1 fiscal-code row still give isCliente = True with no warning.
            If dtValue.Rows.Count = 1 Then
                isCliente = True
            ElseIf dtValueCf.Rows.Count = 1 Then
                isCliente = True
            Else
                warning = "Non è stato possibile determinare il conto cliente da associare al documento" & vbNewLine
                ' With no match on either identifier, the warning names whichever identifiers were
                ' passed.
                If dtValue.Rows.Count = 0 And dtValueCf.Rows.Count = 0 Then
                    If partitaiva <> "" And codicefiscale <> "" Then
                        warning = warning & "Non esistono conti clienti con partita iva uguale a " & partitaiva & " e\o codice fiscale uguale a " & codicefiscale & vbNewLine
                    ElseIf partitaiva <> "" Then
                        warning = warning & "Non esistono conti clienti con partita iva uguale a " & partitaiva & vbNewLine
                    ElseIf codicefiscale <> "" Then
                        warning = warning & "Non esistono conti clienti con codice fiscale uguale a " & codicefiscale & vbNewLine
                    End If
                Else
                    ' An ambiguous VAT number is listed in preference to an ambiguous fiscal code.
                    ' With 0 VAT rows and 3 fiscal-code rows, the three fiscal-code accounts are
                    ' listed, one "conto - descrizione" per line.
                    If dtValue.Rows.Count > 1 Then
                        warning = warning & "La partita iva " & partitaiva.Trim() & " indicata nel documento risulta associata ai seguenti conti clienti:" & vbNewLine
                        For Each dr As DataRow In dtValue.Rows
                            warning = warning & String.Format("{0} - {1}", dr("an_conto"), dr("an_descr1")) & vbNewLine
                        Next

                    ElseIf dtValueCf.Rows.Count > 1 Then
                        warning = warning & "Il codice fisclare " & codicefiscale.Trim() & " indicato nel documento risulta associato ai seguenti conti clienti:" & vbNewLine
                        For Each dr As DataRow In dtValueCf.Rows
                            warning = warning & String.Format("{0} - {1}", dr("an_conto"), dr("an_descr1")) & vbNewLine
                        Next
                    End If
                End If
            End If
            retval = True
        Catch ex As Exception
            strErrore = ex.Message
            retval = False
        End Try

        Return retval
    End Function

    ''' <summary>
    ''' Reads a posting model and its counterpart and VAT rows. The result is True as soon as the
    ''' model header exists. If the model is missing, False is returned with msg untouched and the
    ''' counterpart and VAT tables are left as the caller passed them.
    ''' </summary>
    Public Overridable Function PrimaNota_GetModelloRegistrazione(ByVal codditt As String,
                                                                  ByVal codModello As Integer,
                                                                  ByVal nConto As Integer,
                                                                  ByRef dttModello As DataTable,
                                                                  ByRef dttModcontrop As DataTable,
                                                                  ByRef dttModIva As DataTable,
                                                                  ByRef msg As String) As Boolean

        Dim mySql As String
        Dim ret As Boolean = False
        Dim dttAppo As DataTable = Nothing
        Try

            mySql = "select M.*  " &
                    "from " &
                    "    LANBERIA_FEPA_ModelliRegistrazione M  " &
                    "where M.codditt = " & CStrSQL(codditt) & " and tb_codmodello = " & codModello
            dttModello = Me.OpenRecordset(mySql)

            If dttModello.Rows.Count > 0 Then
                ret = True

                'controlla il tipo di contropartita contabile
                If NTSCInt(dttModello.Rows(0)("tb_tipocontrop")) = 1 Then

                    'la contropartita è definita a livello di fornitore sull'anagrafica conti
                    mySql = "select an_controp as mc_codcontocontr, 100 as mc_percentuale, '' as mc_codcfam, 0 as mc_codcena, 0 as mc_contoana, 0 as mc_commessa, 0 as mc_cacoddivi,0 as mc_cacodstab,'' as mc_cacodart,0 as mc_cacodcli,0 as mc_cacodcaca, isnull(A.pc_accperi,'') as pc_accperi, isnull(A.pc_tipacq,'') as pc_tipacq, isnull(A.pc_flci, 0) as pc_flci  " &
                            "from " &
                            "    anagra C     " &
                            "    inner join     " &
                            "    tabanaz Z on C.codditt = Z.codditt     " &
                            "    left join     " &
                            "    anagpc A ON C.an_controp = A.pc_conto and A.pc_codpcon = Z.tb_azcodpcon " &
                            "where C.codditt = " & CStrSQL(codditt) & " and an_conto = " & nConto
                    dttModcontrop = Me.OpenRecordset(mySql)

                    mySql = "select * from LANBERIA_FEPA_MODELLI_CONTROP " &
                            "where codditt = " & CStrSQL(codditt) & " and mc_codmodello = " & codModello & " and mc_codcontocontr = 0"
                    ' The model row whose mc_codcontocontr is 0 acts as an analytic template. Its
                    ' first row is copied onto every counterpart row. AcceptChanges then leaves
                    ' those rows Unchanged, so later change tracking does not see the copied
                    ' values as edits.
                    dttAppo = Me.OpenRecordset(mySql)
                    If dttAppo.Rows.Count > 0 And dttModcontrop.Rows.Count > 0 Then
                        For Each dr As DataRow In dttModcontrop.Rows
                            dr("mc_codcfam") = dttAppo.Rows(0)("mc_codcfam")
                            dr("mc_codcena") = dttAppo.Rows(0)("mc_codcena")
                            dr("mc_contoana") = dttAppo.Rows(0)("mc_contoana")
                            dr("mc_commessa") = dttAppo.Rows(0)("mc_commessa")
                            dr("mc_cacoddivi") = dttAppo.Rows(0)("mc_cacoddivi")
                            dr("mc_cacodstab") = dttAppo.Rows(0)("mc_cacodstab")
                            dr("mc_cacodart") = dttAppo.Rows(0)("mc_cacodart")
                            dr("mc_cacodcli") = dttAppo.Rows(0)("mc_cacodcli")
                            dr("mc_cacodcaca") = dttAppo.Rows(0)("mc_cacodcaca")
                        Next
                        dttModcontrop.AcceptChanges()
                    End If
                Else

                    'la contropartita è presente nella tabella con inserita dal modello
                    mySql = "select C.*, isnull(A.pc_accperi,'') as pc_accperi, isnull(A.pc_tipacq,'') as pc_tipacq, isnull(AG.an_flci, 0) as pc_flci   " &
                           "from " &
                           "    LANBERIA_FEPA_MODELLI_CONTROP C     " &
                           "    inner join     " &
                           "    tabanaz Z on C.codditt = Z.codditt     " &
                           "    left join     " &
                           "    anagpc A ON C.mc_codcontocontr = A.pc_conto and A.pc_codpcon = Z.tb_azcodpcon   " &
                           " left  join      anagra AG ON C.mc_codcontocontr = AG.an_conto And AG.an_codpcon = Z.tb_azcodpcon  And AG.codditt=C.codditt" &
                           " where C.codditt = " & CStrSQL(codditt) & " And mc_codmodello = " & codModello


                    dttModcontrop = Me.OpenRecordset(mySql)
                End If

                ' The model's VAT rows are read whichever counterpart type applied.
                mySql = "select I.*  " &
                        "from " &
                        "    LANBERIA_FEPA_MODELLI_IVA I  " &
                        "where I.codditt = " & CStrSQL(codditt) & " And mi_codmodello = " & codModello
                dttModIva = Me.OpenRecordset(mySql)
            End If

        Catch ex As Exception
            msg = ex.Message
            ret = False
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Reads the invoice VAT summary. The result is True only when at least one row exists. An
    ''' exception sets msg and leaves the result False.
    ''' </summary>
    Public Overridable Function PrimaNota_GetDatiRiepilogoIva(ByVal codditt As String,
                                                              ByVal idDatiGenerali As Integer,
                                                              ByRef dttIva As DataTable,
                                                              ByRef msg As String) As Boolean

        Dim mySql As String
        Dim ret As Boolean = False
        Try

            mySql = "select *  " &
                    "from " &
                    "    LANBERIA_FE_DatiRiepilogo  " &
                    "where ID_DatiGenerali = " & idDatiGenerali
            dttIva = Me.OpenRecordset(mySql)

            If dttIva.Rows.Count > 0 Then
                ret = True
            End If

        Catch ex As Exception
            msg = ex.Message
        End Try

        Return ret
    End Function

    ''' <summary>
    ''' Groups the invoice line totals by competence start and end date. Lines with NULL dates fall
    ''' together into one group. The result is True only when some group exists.
    ''' </summary>
    Public Overridable Function PrimaNota_GetDettPeriodiCompetenza(ByVal codditt As String,
                                                                   ByVal idDatiGenerali As Integer,
                                                                   ByRef dttPeriodi As DataTable,
                                                                   ByRef msg As String) As Boolean

        Dim mySql, calcImporto As String
        Dim ret As Boolean = False
        Try
            'leggi cursor su dettaglio acquisti (data inizio, data fine, importo da ripartire)
            If PrimaNota_NumDecRoundDettLinee < 0 Then
                calcImporto = "sum(PrezzoTotale)"
            Else
                calcImporto = String.Format("sum(round(PrezzoTotale,{0}))", PrimaNota_NumDecRoundDettLinee)
            End If


            mySql = "select DataInizioPeriodo, DataFinePeriodo,"
            mySql = mySql & String.Format(" {0} as ImportoPeriodo ", calcImporto) &
                    " from " &
                    "    LANBERIA_FE_DettLinee  " &
                    "where ID_DatiGenerali = " & idDatiGenerali &
                    " group by DataInizioPeriodo, DataFinePeriodo"

            dttPeriodi = Me.OpenRecordset(mySql)

            If dttPeriodi.Rows.Count > 0 Then
                ret = True
            End If
        Catch ex As Exception
            msg = ex.Message
        End Try

        Return ret
    End Function


    ''' <summary>
    ''' Reads the company's parameter rows of group 'QQFAEP'. The method returns nothing, so callers
    ''' can detect a failure only through msg, and on failure dttParam keeps its previous value.
    ''' </summary>
    Public Overridable Sub PrimaNota_LeggiParametri(ByVal codditt As String, ByRef dttParam As DataTable, ByRef msg As String)
        Try
            Dim mySql As String = "select *  " &
                    "from " &
                    "    LANBERIA_FE_Parametri " &
                     $" where codditt = {CStrSQL(codditt)} And hh_gruppo = 'QQFAEP'"

            dttParam = Me.OpenRecordset(mySql)

        Catch ex As Exception
            msg = ex.Message
        End Try
    End Sub

End Class

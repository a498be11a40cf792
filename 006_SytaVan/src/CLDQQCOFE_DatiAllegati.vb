' Data access for electronic-invoice documents. It reads documents together with their payment
' terms and a self-billing flag, writes and deletes payment due-date rows, clears per-instance
' search tables, and refreshes invoice tables through a stored procedure. It also manages
' attachments and linked-invoice data, keyed by Id_DatiGenerali. Most methods build SQL text by
' concatenation and run it through the base helpers OpenRecordset and Execute; attachment bytes
' instead travel as a VarBinary parameter on a SqlCommand. Errors are handled three ways: some
' methods return False, some return False with a message, and the attachment and linked-invoice
' methods rethrow as NTSException.
Imports System.Data.SqlClient


Partial Public Class CLDQQCOFE
    Inherits CLD__BASE

    '********************************************************************''
    '   SCELTA TABELLE .....
    '********************************************************************'
    Public Const TABELLA_CONSOLE As String = "LANBERIA_FE_TestMag"
    ''' <summary>
    ''' Names given to the DataTables that OpenRecordset creates inside the returned DataSets;
    ''' callers must look tables up by these same names, as ISfeSemplificate and the reread in
    ''' AggiornaTabelleDocumento do.
    ''' </summary>
    Public Const TABELLA_DATI_FATTURE_COLLEGATE As String = "LANBERIA_FE_DatiFattureColl"
    Public Const TABELLA_DATI_GENERALI As String = "LANBERIA_FE_DatiGenerali"
    Public Const TABELLA_DATI_ALLEGATI As String = "LANBERIA_FE_Allegati"

    ''' <summary>
    ''' Passed as the customer-type argument of ApriDatiBusiness when AggiornaTabelleDocumento
    ''' rereads a row.
    ''' </summary>
    Public Const TIPOLOGIA_CLIENTE_TUTTI_COD As String = "%%%%"


    ''' <summary>
    ''' Returns True with dtDocumenti filled by the query, or False if anything throws; in that case
    ''' the exception is discarded and dtDocumenti keeps whatever value the caller passed in.
    ''' </summary>
    Public Overridable Function GetDocumentiXScadenze(ByRef dtDocumenti As DataTable) As Boolean
        Dim sSQL As String = ""

        Try

            ' The autofattura column is 'S' when the document's bolla type is listed under
            ' tipoBollaFatturaSelfBilling in LANBERIA_FE_Parametri, or when
            ' fnc_LANBERIA_FE_IsAutofatturaOrIntegrazione returns 'S'. The inner join on
            ' LANBERIA_FE_Ricerca limits the rows to documents already placed in that table.
            sSQL = "Select F.*, pg.*, " &
          " CASE WHEN (pafe.hh_valore Is Not null or dbo.fnc_LANBERIA_FE_IsAutofatturaOrIntegrazione(F.codditt, F.tm_tipork, F.tm_anno, F.tm_serie, F.tm_numdoc)='S') THEN 'S' ELSE 'N' end as autofattura " &
                " FROM TestMag F     " &
                 " Left Join tabtpbf AS bf ON F.codditt = bf.codditt And F.tm_tipobf = bf.tb_codtpbf      " &
                 " Left Join LANBERIA_FE_Parametri As pafe           " &
                 "   On pafe.codditt = bf.codditt And pafe.hh_valore= cast(bf.tb_codtpbf as varchar(15))          " &
                 "  And pafe.hh_codice in ('tipoBollaFatturaSelfBilling') " &
                 "   Inner Join LANBERIA_FE_Ricerca as R" &
                 "       On F.codditt = R.codditt And f.tm_tipork = R.tm_tipork And f.tm_anno = R.tm_anno" &
                 "      And F.tm_serie = R.tm_serie And F.tm_numdoc = R.tm_numdoc " &
                 "  LEFT JOIN tabpaga AS pg ON F.tm_codpaga= pg.tb_codpaga"

            dtDocumenti = OpenRecordset(sSQL)
            Return True

        Catch ex As Exception
        End Try
        ' Reached only through the empty Catch above.
        Return False
    End Function

    ''' <summary>
    ''' Deletes all LANBERIA_FE_Scadenze rows for one document key (company, tipork, year, series,
    ''' number), using the same key columns that InserisciScadenza writes. It runs on the caller's
    ''' dbConn, so both calls can share one connection.
    ''' </summary>
    Public Function CancellaScadenza(codiceDitta As String, tipoOrk As String, anno As Integer, serie As String, numerodoc As Integer, dbConn As System.Data.Common.DbConnection, ByRef msg As String) As Boolean
        Try

            Dim sSQL As String = "DELETE FROM LANBERIA_FE_Scadenze WHERE codditt = " & CStrSQL(codiceDitta) & " And hh_tipork = " & CStrSQL(tipoOrk) &
                " And hh_anno = " & anno & " And hh_serie = " & CStrSQL(serie) &
                 " And hh_numerodoc =" & numerodoc

            Execute(sSQL, dbConn:=dbConn)

            Return True
        Catch ex As Exception
            ' Failures are reported through msg and the False result rather than thrown, so the
            ' caller decides whether to stop.
            msg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Writes one instalment row for a document. The stored hh_impsca is importoScadenza multiplied
    ''' by segno, so segno carries the sign; for example 150.00 with segno -1 is stored as -150.00.
    ''' Strings go through CStrSQL, the date through CDataSQL and the amount through CDblSQL.
    ''' </summary>
    Public Function InserisciScadenza(codiceDitta As String, tipoOrk As String, anno As Integer, serie As String, numerodoc As Integer, numRata As Integer, dataScadenza As Date, importoScadenza As Decimal,
                                      segno As Int16, tipoPagamento As Integer, codicePagamento As Integer, dbConn As System.Data.Common.DbConnection, ByRef msg As String) As Boolean
        Try

            Dim sSQL As String = "INSERT INTO LANBERIA_FE_Scadenze(codditt, hh_tipork, hh_anno, hh_serie, hh_numerodoc, hh_numrata, hh_dtasca, hh_impsca, hh_tipopaga, hh_codpaga) " &
                "VALUES (" & CStrSQL(codiceDitta) & ", " & CStrSQL(tipoOrk) & ", " & anno & "," & CStrSQL(serie) & "," & numerodoc & "," & numRata & "," & CDataSQL(dataScadenza) & ", " & CDblSQL(importoScadenza * segno) &
                "," & tipoPagamento & ", " & codicePagamento & ")"

            Execute(sSQL, dbConn:=dbConn)

            Return True
        Catch ex As Exception
            msg = ex.Message
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Clears the search rows and import-check rows tagged with one instance id. Because
    ''' GetDocumentiXScadenze inner-joins LANBERIA_FE_Ricerca, those documents no longer appear
    ''' there once this has run. On error GestErr is called and the function falls through to its
    ''' default False.
    ''' </summary>
    Public Overridable Function CancellaRicerca(instid As Integer) As Boolean
        Dim sSQL As String

        Try
            sSQL = "DELETE FROM LANBERIA_FE_Ricerca WHERE tm_instid=" & instid
            Execute(sSQL)

            sSQL = "DELETE FROM LANBERIA_FE_CheckImport WHERE ic_instid=" & instid
            Execute(sSQL)

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

#Region "TESTATA+DETTAGLI FATTURE"


    ''' <summary>
    ''' Refreshes the invoice tables for one document through SP_LANBERIA_FE_faggiorna, then can
    ''' reread the result into drRiletta. Returns True on success. On an exception, strErrore
    ''' receives the full exception text and the function falls through to its default False.
    ''' drRiletta is cleared first, so it stays Nothing whenever no row is reread.
    ''' </summary>
    Public Overridable Function AggiornaTabelleDocumento(tipoOperaz As EnumTipoOperazAggTabelleFatt, codditt As String, tipork As String, anno As Integer, serie As String, numero As Integer,
                                                         bRielabDatiCig As Boolean, ByVal bRielabDatiBollo As Boolean,
                                                         ByVal bmoduloCOGEAttivo As Boolean, bmoduloCONAIAttivo As Boolean, bForzaScadSaldate As Boolean,
                                                         idBusiness As Integer, bPopolAutomaticoBeneficiario As Boolean, bAddNoteADescrRiga As Boolean,
                                                         bRileggiRiga As Boolean, sStringaDescrRigaVuota As String,
                                                         strDocumentoDaPrimaNota As String, strTipoDocumentoDaPrimaNota As String,
                                                         lContoCedPrestatoreDaPrimaNota As Int32, dtDataDocumentoDaPrimaNota As Date, lTotaleDocumentoDaPrimaNota As Decimal,
                                                         dtDataRegistrazioneDaPrimaNota As Date, lNumeroRegistrazioneDaPrimaNota As Int32,
                                                         ByRef drRiletta As DataRow, ByRef strErrore As String) As Boolean
        Dim dbProvider As System.Data.Common.DbProviderFactory = Nothing
        Dim bDuplicaDati As Boolean = False
        Dim Cmd As System.Data.Common.DbCommand = Nothing


        Try
            drRiletta = Nothing

            '.....x OpenDocument recupera i dati delle righe dalla sezione ORDINI e le copia nella sezione RICEZIONI, 
            '     operaz disponibile anche dalla utility "Duplica i dati"  
            bDuplicaDati = DuplicaDatiSezioneOrdineInDatiSezioneRicez(codditt, tipork, anno, serie, numero)


            ' The command is built from the GESCOM provider factory. Every flag is sent as a
            ' one-character 'S'/'N' string, and @Operaz is 'I' for INSERT and 'U' for any other
            ' EnumTipoOperazAggTabelleFatt value.
            dbProvider = GetFactory(DBTIPO.GESCOM)
            Cmd = dbProvider.CreateCommand
            Cmd.CommandType = CommandType.StoredProcedure
            Cmd.CommandText = "SP_LANBERIA_FE_faggiorna"
            Cmd.Parameters.Add(CreateParam(dbProvider, "@codditt", DbType.String, 12, codditt))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@tipork", DbType.String, 1, tipork))
            ' Year, number and idBusiness are declared DbType.Int32 but handed over as strings
            ' through NTSCStr.
            Cmd.Parameters.Add(CreateParam(dbProvider, "@anno", DbType.Int32, 0, NTSCStr(anno)))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@serie", DbType.String, 3, serie))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@numdoc", DbType.Int32, 0, NTSCStr(numero)))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@Operaz", DbType.String, 1, IIf(tipoOperaz = EnumTipoOperazAggTabelleFatt.INSERT, "I", "U").ToString))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@Rielab_DatiCig", DbType.String, 1, IIf(bRielabDatiCig, "S", "N").ToString))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@Rielab_DatiBollo", DbType.String, 1, IIf(bRielabDatiBollo, "S", "N").ToString))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@ForzaScadSaldate", DbType.String, 1, IIf(bForzaScadSaldate, "S", "N").ToString))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@Id_DatiGenerali", DbType.Int32, 0, NTSCStr(idBusiness)))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@PopolazioneBeneficiario", DbType.String, 1, NTSCStr(IIf(bPopolAutomaticoBeneficiario, "S", "N"))))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@AddNoteADescr", DbType.String, 1, NTSCStr(IIf(bAddNoteADescrRiga, "S", "N"))))
            ' Tells the procedure whether DuplicaDatiSezioneOrdineInDatiSezioneRicez, called just
            ' before, reported copying order-section data into the receipt section.
            Cmd.Parameters.Add(CreateParam(dbProvider, "@DuplicaDatiOrdineInDatiRicezione", DbType.String, 1, NTSCStr(IIf(bDuplicaDati, "S", "N"))))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@moduloCOGEAttivo", DbType.String, 1, NTSCStr(IIf(bmoduloCOGEAttivo, "S", "N"))))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@StringaDescrRigaVuota", DbType.String, 50, sStringaDescrRigaVuota))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@moduloCONAIAttivo", DbType.String, 1, NTSCStr(IIf(bmoduloCONAIAttivo, "S", "N"))))

            'dati da prima nota
            Cmd.Parameters.Add(CreateParam(dbProvider, "@DocumentoDaPrimaNota", DbType.String, 1, strDocumentoDaPrimaNota))
            ' Unlike the flags above, these values are passed through unchanged with no S/N
            ' conversion.
            Cmd.Parameters.Add(CreateParam(dbProvider, "@TipoDocumentoDaPrimaNota", DbType.String, 4, strTipoDocumentoDaPrimaNota))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@ContoCedPrestatoreDaPrimaNota", DbType.Int32, 0, lContoCedPrestatoreDaPrimaNota))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@DataDocumentoDaPrimaNota", DbType.DateTime, 0, dtDataDocumentoDaPrimaNota))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@TotaleDocumentoDaPrimaNota", DbType.Currency, 0, lTotaleDocumentoDaPrimaNota))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@DataRegistrazioneDaPrimaNota", DbType.DateTime, 0, dtDataRegistrazioneDaPrimaNota))
            Cmd.Parameters.Add(CreateParam(dbProvider, "@NumeroRegistrazioneDaPrimaNota", DbType.Int32, 0, lNumeroRegistrazioneDaPrimaNota))

            ExecuteSP(Cmd)

            ' The reread calls ApriDatiBusiness with the company, idBusiness and fixed wide values
            ' (' ' to 'zzz', 0 to 999999999, 1900 to 2099), and takes the first row of
            ' TABELLA_CONSOLE. If ApriDatiBusiness fails, the method returns False even though the
            ' stored procedure has already run.
            If bRileggiRiga Then
                Dim dsTestMag As DataSet = Nothing
                If ApriDatiBusiness(codditt, 0, "%", " ", "zzz", 0, 999999999, 0, 999999999, #1/1/1900#, #12/31/2099#, idBusiness, "", TIPOLOGIA_CLIENTE_TUTTI_COD, bmoduloCOGEAttivo, dsTestMag) = False Then
                    Return False
                End If
                If dsTestMag IsNot Nothing Then
                    If dsTestMag.Tables(TABELLA_CONSOLE).Rows.Count > 0 Then
                        drRiletta = dsTestMag.Tables(TABELLA_CONSOLE).Rows(0)
                    End If
                End If
            End If


            Return True

        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function


#End Region

#Region "Dati Allegati"

    ''' <summary>
    ''' Loads every attachment row for one Id_DatiGenerali into ds under TABELLA_DATI_ALLEGATI;
    ''' errors pass through GestError and are rethrown as NTSException.
    ''' </summary>
    Public Overridable Function DatiAllegati_Apri(Id As Integer, ByRef ds As DataSet) As Boolean
        Dim sSQL As String = ""
        Try

            sSQL = " SELECT   * " & vbCrLf _
            & " FROM [LANBERIA_FE_Allegati] " & vbCrLf _
            & " WHERE Id_DatiGenerali =" & Id

            ds = OpenRecordset(sSQL, , TABELLA_DATI_ALLEGATI)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
        End Try

    End Function

    ''' <summary>
    ''' Finds the registration number and date for the document behind Id. It first looks for a
    ''' LANBERIA_FE_TestMag row that already has hh_numregpn &gt; 0. If there is none, it takes the
    ''' document key from the first row for Id and asks GetPrimaNotaDaDocumento. The result is True
    ''' whenever nothing throws, even after the info box is shown. datregpn is not reset, so it
    ''' keeps its incoming value when no TestMag row exists at all.
    ''' </summary>
    Public Overridable Function GetDatiPrimaNotaAutofattura(Id As Integer, ByRef datregpn As Date,
                                                            ByRef numregpn As Integer) As Boolean
        Dim sSQL As String = ""
        Dim dtTM As DataTable
        Dim tipork As String = ""
        Dim anno As Integer = 0
        Dim serie As String = ""
        Dim numdoc As Integer = 0

        ' Reset here so that the numregpn = 0 test below shows the first query found no registered
        ' row.
        numregpn = 0

        Try

            sSQL = " SELECT   * " & vbCrLf _
            & " FROM [LANBERIA_FE_TestMag] " & vbCrLf _
            & " WHERE hh_numregpn>0 and hh_Id_DatiGenerali =" & Id
            dtTM = OpenRecordset(sSQL)

            If dtTM IsNot Nothing Then
                If dtTM.Rows.Count > 0 Then
                    numregpn = NTSCInt(dtTM.Rows(0)("hh_numregpn"))
                    datregpn = NTSCDate(dtTM.Rows(0)("hh_datregpn"))
                End If
            End If

            ' Fallback path: read the document key fields from TestMag and look up the
            ' registration from the document itself.
            If numregpn = 0 Then
                sSQL = " SELECT   * " & vbCrLf _
               & " FROM [LANBERIA_FE_TestMag] " & vbCrLf _
               & " WHERE  hh_Id_DatiGenerali =" & Id
                dtTM = OpenRecordset(sSQL)
                If dtTM IsNot Nothing Then
                    If dtTM.Rows.Count > 0 Then
                        tipork = NTSCStr(dtTM.Rows(0)("hh_tipork"))
                        anno = NTSCInt(dtTM.Rows(0)("hh_anno"))
                        serie = NTSCStr(dtTM.Rows(0)("hh_serie"))
                        numdoc = NTSCInt(dtTM.Rows(0)("hh_numdoc"))
                        If GetPrimaNotaDaDocumento(NTSCStr(dtTM.Rows(0)("codditt")), tipork, anno, serie, numdoc, datregpn, numregpn) = False Then
                            oApp.MsgBoxInfo("Attenzione! Nessuna prima nota associata.  ")
                        End If

                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
        End Try

    End Function

    ''' <summary>
    ''' Adds one attachment marked Manuale='S'. ID_Allegati is the current maximum for the same
    ''' Id_DatiGenerali plus one: existing ids 1, 2 and 5 give 6, and no rows give 1. The name and
    ''' extension come from pathfile, so doc.pdf in any folder gives NomeAttachment doc.pdf and
    ''' FormatoAttachment .pdf.
    ''' </summary>
    Public Overridable Function DatiAllegati_AddNewFile(id_datiGenerali As Integer, pathfile As String, stream As Byte(), codiceCategoria As Integer, idCampo As Integer, DittaBF As String, strPrimaNota As String) As Boolean
        Dim sSQL As String = ""
        Dim lmaxIdAll As Integer = 0
        Dim cn2 As System.Data.Common.DbConnection = Nothing
        Dim dtAll As DataTable = Nothing

        Try
            cn2 = ApriDB()
            sSQL = "select isnull(max(ID_Allegati),0) as maxIdAll from  LANBERIA_FE_Allegati WHERE  Id_DatiGenerali =" & id_datiGenerali
            dtAll = OpenRecordset(sSQL)

            If dtAll.Rows.Count > 0 Then
                If NTSCInt(dtAll.Rows(0)("maxIdAll")) > 0 Then lmaxIdAll = NTSCInt(dtAll.Rows(0)("maxIdAll"))
            End If
            lmaxIdAll = lmaxIdAll + 1

            sSQL = "INSERT INTO LANBERIA_FE_Allegati (ID_DatiGenerali, ID_Allegati, NomeAttachment, FormatoAttachment, [Attachment],manuale,[DaPrimaNota],[DittaBF],[CodiceCategoriaBF] ,[IdCampoBF]) " _
                & "VALUES (" & id_datiGenerali & "," & lmaxIdAll & "," &
                CStrSQL(System.IO.Path.GetFileName(pathfile)) & "," &
                CStrSQL(System.IO.Path.GetExtension(pathfile)) & "," &
                "@ImageData " & ",'S'," & CStrSQL(strPrimaNota) & "," & CStrSQL(DittaBF) & "," & NTSCStr(codiceCategoria) & "," & NTSCStr(idCampo) & ")"

            ' A SqlCommand is used instead of Execute so the byte array can be bound as
            ' @ImageData. The command runs on the connection from ApriDB and is enlisted in traDb,
            ' a transaction held outside this method.
            Dim cmdAll As New SqlCommand(sSQL, cn2)
            cmdAll.Transaction = traDb
            cmdAll.Parameters.Add("@ImageData", SqlDbType.VarBinary).Value = stream

            cmdAll.ExecuteNonQuery()
            cmdAll.Dispose()
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
        End Try

    End Function

    ''' <summary>
    ''' With bDelete True, deletes the attachment whose Id_DatiGenerali and id_allegati match dtr,
    ''' but only if it is manual. Otherwise it inserts a bare manual key row when none exists, then
    ''' updates the descriptive columns and the bytes. A non-manual row with the same key is left
    ''' untouched: the insert is skipped because the row exists, and the update filter excludes it.
    ''' </summary>
    Public Overridable Function DatiAllegati_Salva(bDelete As Boolean, ByRef dtr As DataRow) As Boolean
        Dim sSQL As String = ""


        Try
            If bDelete Then

                sSQL = " DELETE FROM LANBERIA_FE_Allegati " & vbCrLf _
                    & " WHERE     Id_DatiGenerali =" & NTSCStr(dtr("id_DatiGenerali")) & vbCrLf _
                    & "    and Manuale='S'   And [id_allegati] = " & NTSCStr(dtr("id_allegati")) & vbCrLf

                Execute(sSQL)
            Else
                sSQL = "SELECT *  FROM LANBERIA_FE_Allegati WHERE Id_DatiGenerali=" & NTSCStr(dtr("Id_DatiGenerali")) &
                    "  And [id_allegati]=" & NTSCStr(dtr("id_allegati"))
                ' Existence is checked on the key alone, without the Manuale filter that the
                ' update below applies.
                If OpenRecordset(sSQL).Rows.Count = 0 Then
                    sSQL = " INSERT INTO LANBERIA_FE_Allegati " & vbCrLf _
                & "  (   Id_DatiGenerali, id_allegati,Manuale ) " & vbCrLf _
                & "  " & vbCrLf
                    sSQL = sSQL & " VALUES ( " & vbCrLf _
                        & NTSCStr(dtr("Id_DatiGenerali")) & ", " & vbCrLf _
                        & NTSCStr(dtr("id_allegati")) & vbCrLf _
                        & "     , 'S'   )   " & vbCrLf
                    Execute(sSQL)
                End If

                ' Every descriptive column is overwritten from dtr, so the row must carry all of
                ' them, including Attachment for the parameter.
                sSQL = " UPDATE  LANBERIA_FE_Allegati  SET  " & vbCrLf _
                    & " [nomeattachment]= " & CStrSQL(dtr("nomeattachment")) & ", " & vbCrLf _
                    & " [AlgoritmoCompressione]=" & CStrSQL(dtr("AlgoritmoCompressione")) & ", " & vbCrLf _
                    & " [FormatoAttachment] =" & CStrSQL(dtr("FormatoAttachment")) & ", " & vbCrLf _
                    & " [DescrizioneAttachment]=" & CStrSQL(dtr("DescrizioneAttachment")) & ", " & vbCrLf _
                    & " [Attachment_path]=" & CStrSQL(dtr("Attachment_path")) & ", " & vbCrLf _
                    & " [Attachment]=@ImageData " & vbCrLf
                sSQL = sSQL &
                    " WHERE Id_DatiGenerali=" & NTSCStr(dtr("Id_DatiGenerali")) &
                        " and Manuale='S' And id_allegati=" & NTSCStr(dtr("id_allegati")) & vbCrLf
                ' The update opens its own connection from ApriDB and closes it after running,
                ' with no transaction attached, because the bytes must be bound as the @ImageData
                ' parameter.
                Dim cnAll As System.Data.Common.DbConnection = ApriDB()
                Dim cmdAll As New SqlCommand(sSQL, cnAll)
                cmdAll.Parameters.Add("@ImageData", SqlDbType.VarBinary).Value = dtr("Attachment")
                cmdAll.ExecuteNonQuery()
                cmdAll.Dispose()
                cnAll.Close()
            End If
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
        End Try

    End Function

#End Region
#Region "Dati Fatture Collegate"
    ''' <summary>
    ''' Loads the linked-invoice rows for one Id_DatiGenerali into ds under
    ''' TABELLA_DATI_FATTURE_COLLEGATE; errors are rethrown as NTSException.
    ''' </summary>
    Public Overridable Function DatiFattureCollegate_Apri(Id As Integer, ByRef ds As DataSet) As Boolean
        Dim sSQL As String = ""
        Try
            sSQL = " SELECT   * " & vbCrLf _
            & " FROM LANBERIA_FE_DatiFattureColl " & vbCrLf _
            & " WHERE Id_DatiGenerali =" & Id

            ds = OpenRecordset(sSQL, , TABELLA_DATI_FATTURE_COLLEGATE)
            Return True
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
        End Try
    End Function
    ''' <summary>
    ''' Verifica se la fattura collegata è sem plificata e quindi non va riportato il tipo, data e numero documenti collegati
    ''' </summary>
    Public Overridable Function DatiFattureCollegate_ISfeSemplificate(Id As Integer) As Boolean
        Dim sSQL As String = ""
        Dim ds As DataSet

        Try
            Dim Semplificata As Boolean = False
            sSQL = " SELECT   * " & vbCrLf _
            & " FROM LANBERIA_FE_DatiGenerali " & vbCrLf _
            & " WHERE Id_DatiGenerali =" & Id

            ds = OpenRecordset(sSQL, , TABELLA_DATI_GENERALI)
            If ds IsNot Nothing Then
                If ds.Tables(TABELLA_DATI_GENERALI).Rows.Count > 0 Then
                    Dim strTipoDoc As String = ""
                    ' The comparison uses the upper-cased TipoDocumento, so 'td08' counts as
                    ' simplified. A missing row, or a code such as 'TD01', leaves the result
                    ' False.
                    strTipoDoc = ds.Tables(TABELLA_DATI_GENERALI).Rows(0).Item("TipoDocumento").ToString.ToUpper
                    ' Only these three codes set the result to True; any other value, including an
                    ' empty one, returns False.
                    If strTipoDoc = "TD07" Or strTipoDoc = "TD08" Or strTipoDoc = "TD09" Then
                        Semplificata = True
                    End If
                End If
            End If
            Return Semplificata

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", oApp.InfoError, ""))
        End Try
    End Function
#End Region

End Class

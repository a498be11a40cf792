' Reads and writes the detail tables of an electronic invoice: linked-invoice and purchase-order
' reference rows, attachment rows, the list of available actions, and several module-activation
' flags. The two Salva methods share one pattern: a delete removes the child line-reference rows
' first and then the parent row, while a save inserts a key-only row when none exists and then
' always runs an UPDATE that writes the data columns. All SQL is built as text and run through the
' inherited Execute and OpenRecordset helpers. PopolaTabellaAllegati opens its own connection and
' transaction and calls GetStreamFile once per file before each insert, so one unreadable file
' rolls back the whole batch.
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.IO
Imports SytaVan.CLN__STD

Partial Public Class CLDQQCOFE
	Inherits CLD__BASE
    ''' <summary>
    ''' Name given to the DataTable that DatiOrdineAcq_Apri puts in the returned DataSet, so callers
    ''' can find it by this name in ds.Tables.
    ''' </summary>
    Public Const TABELLA_DATI_ORDINE As String = "LANBERIA_FE_DatiOrdineAcq"


    ''' <summary>
    ''' Deletes or upserts one linked-invoice row, keyed by Id_DatiGenerali plus
    ''' ID_DatiFattureCollegate taken from dtr. The keys are read with differing letter case;
    ''' DataRow column lookup by name ignores case, so the same columns are used. Errors are
    ''' rethrown as NTSException rather than returned as False.
    ''' </summary>
    Public Overridable Function DatiFattureCollegate_Salva(ByVal bDelete As Boolean, ByRef dtr As DataRow) As Boolean
        Dim sSQL As String = ""
        Try


            ' The line-reference rows for this linked invoice are removed before the
            ' linked-invoice row itself, so no line reference is left pointing at a row that no
            ' longer exists.
            If bDelete = True Then
                sSQL = " DELETE FROM LANBERIA_FE_RifNuLinDtFtCol " & vbNewLine &
                        " WHERE     Id_DatiGenerali =" & NTSCStr(dtr("id_DatiGenerali")) & vbNewLine &
                        "       And ID_DatiFattureCollegate = " & NTSCStr(dtr("ID_DatiFattureCollegate")) & vbCrLf

                Execute(sSQL)

                sSQL = " DELETE FROM LANBERIA_FE_DatiFattureColl " & vbNewLine &
                       " WHERE     Id_DatiGenerali =" & NTSCStr(dtr("id_DatiGenerali")) & vbNewLine &
                       "       And ID_DatiFattureCollegate = " & NTSCStr(dtr("id_datifatturecollegate")) & vbCrLf
                Execute(sSQL)
            Else

                sSQL = "SELECT *  FROM LANBERIA_FE_DatiFattureColl WHERE Id_DatiGenerali=" & NTSCStr(dtr("Id_DatiGenerali")) &
                       " And ID_DatiFattureCollegate=" & NTSCStr(dtr("id_datifatturecollegate"))


                ' Existence check before the insert: calling Salva twice for the same keys never
                ' creates a duplicate row. A newly inserted row holds only the keys and Manuale
                ' 'S', and the UPDATE below fills in the rest.
                If (OpenRecordset(sSQL).Rows.Count = 0) Then

                    sSQL = " INSERT INTO LANBERIA_FE_DatiFattureColl " & vbNewLine &
                        "  (   Id_DatiGenerali, ID_DatiFattureCollegate,Manuale ) " & vbNewLine &
                        "  " & vbNewLine

                    sSQL = sSQL & " VALUES ( " & vbNewLine &
                    NTSCStr(dtr("Id_DatiGenerali")) & ", " & vbNewLine &
                    NTSCStr(dtr("id_datifatturecollegate")) & vbNewLine &
                    "     , 'S'   )   " & vbNewLine

                    Execute(sSQL)
                End If

                ' The UPDATE runs in both cases, whether the row already existed or was just
                ' inserted, so the stored columns always end up matching dtr.
                sSQL = " UPDATE  LANBERIA_FE_DatiFattureColl  SET  " & vbNewLine

                ' CodiceCup is written only when non-blank, so a blank value in dtr leaves the
                ' stored CodiceCup unchanged instead of clearing it. Its clause ends with a comma
                ' because other columns always follow.
                If dtr("CodiceCup").ToString().Trim() <> "" Then
                    sSQL += "      CodiceCup  = " & CStrSQL(dtr("CodiceCup").ToString()) & ", " + vbNewLine
                End If

                ' IdDocumento and CodiceCig are always written. Data, NumItem,
                ' CodiceCommessaConvenzione and ElementiRettificati become SQL NULL when the row
                ' holds DBNull, so clearing a field in the row clears it in the table.
                ' ElementiRettificati is the last column and carries no trailing comma.
                sSQL += "      IdDocumento = " & CStrSQL(dtr("IdDocumento")) & ", " + vbNewLine +
                    "      CodiceCig = " & CStrSQL(dtr("CodiceCig")) & ", " + vbNewLine +
                    "      Data = " & IIf(dtr.IsNull("Data"), "NULL", CDataSQL(NTSCDate(dtr("Data")))).ToString() & ", " + vbNewLine +
                    "      NumItem = " & IIf(dtr.IsNull("NumItem"), "NULL", CStrSQL(NTSCStr(dtr("NumItem")))).ToString() & ", " + vbNewLine +
                    "      CodiceCommessaConvenzione = " & IIf(dtr.IsNull("CodiceCommessaConvenzione"), "NULL", CStrSQL(NTSCStr(dtr("CodiceCommessaConvenzione")))).ToString() & ", " + vbNewLine +
                    "     ElementiRettificati  = " & IIf(dtr.IsNull("ElementiRettificati"), "NULL", CStrSQL(NTSCStr(dtr("ElementiRettificati")))).ToString() & " " + vbNewLine
                sSQL += " WHERE Id_DatiGenerali=" & NTSCStr(dtr("Id_DatiGenerali")) &
                        " And ID_DatiFattureCollegate=" & NTSCStr(dtr("id_datifatturecollegate")) & vbCrLf
                Execute(sSQL)

            End If
            Return True
        Catch ex As Exception
            ' Unlike the other methods here, this one wraps the error together with the failing
            ' SQL text and throws, so the caller gets an exception instead of a False result.
            Throw New NTSException(GestError(ex, Me, sSQL, oApp.InfoError))
        End Try

    End Function


    ''' <summary>
    ''' Loads every purchase-order row of one Id_DatiGenerali into ds, replacing the DataSet
    ''' reference the caller passed in. With no matching rows the table is present but empty, and
    ''' the result is still True.
    ''' </summary>
    Public Overridable Function DatiOrdineAcq_Apri(ByVal Id As Integer, ByRef ds As DataSet) As Boolean
        Dim sSQL As String = ""
        Try


            sSQL = " SELECT   * " + vbNewLine +
                   " FROM LANBERIA_FE_DatiOrdineAcq " + vbNewLine +
                   " WHERE Id_DatiGenerali =" & Id
            ds = OpenRecordset(sSQL, , TABELLA_DATI_ORDINE)

            Return True
        Catch ex As Exception
            GestErr(ex, Me, sSQL)
            ' Return Nothing in a Boolean function yields False once GestErr returns.
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Follows the same order as DatiFattureCollegate_Salva, keyed by Id_DatiGenerali plus
    ''' Id_DatiOrdineAcquisto. The inserted key-only row does not set Manuale, and there is no
    ''' ElementiRettificati column.
    ''' </summary>
    Public Overridable Function DatiOrdineAcq_Salva(ByVal bDelete As Boolean, ByRef dtr As DataRow) As Boolean
        Dim sSQL As String = ""
        Try


            If bDelete = True Then
                ' Child line-reference rows of this order are removed before the order row itself,
                ' as in the linked-invoice delete.
                sSQL = " DELETE FROM LANBERIA_FE_RifNuLinOrdAcq " & vbNewLine &
                        " WHERE     Id_DatiGenerali =" & NTSCStr(dtr("id_DatiGenerali")) & vbNewLine &
                        "       And Id_DatiOrdineAcquisto = " & NTSCStr(dtr("id_DatiOrdineAcquisto")) & vbCrLf

                Execute(sSQL)

                sSQL = " DELETE FROM LANBERIA_FE_DatiOrdineAcq " & vbNewLine &
                       " WHERE     Id_DatiGenerali =" & NTSCStr(dtr("id_DatiGenerali")) & vbNewLine &
                       "       And Id_DatiOrdineAcquisto = " & NTSCStr(dtr("id_DatiOrdineAcquisto")) & vbCrLf
                Execute(sSQL)
            Else

                sSQL = "SELECT *  FROM LANBERIA_FE_DatiOrdineAcq WHERE Id_DatiGenerali=" & NTSCStr(dtr("Id_DatiGenerali")) &
                       " And Id_DatiOrdineAcquisto=" & NTSCStr(dtr("Id_DatiOrdineAcquisto"))


                ' Insert only when the key pair is absent, so repeated saves update the same row.
                If (OpenRecordset(sSQL).Rows.Count = 0) Then

                    sSQL = " INSERT INTO LANBERIA_FE_DatiOrdineAcq " & vbNewLine +
                       "  (   Id_DatiGenerali, Id_DatiOrdineAcquisto ) " & vbNewLine +
                       "  " & vbNewLine

                    sSQL = sSQL & " VALUES ( " & vbNewLine +
                    NTSCStr(dtr("Id_DatiGenerali")) & ", " & vbNewLine +
                    NTSCStr(dtr("Id_DatiOrdineAcquisto")) & vbNewLine +
                         "         )   " & vbNewLine

                    Execute(sSQL)
                End If

                sSQL = " UPDATE  LANBERIA_FE_DatiOrdineAcq  SET  " & vbNewLine

                ' A blank CodiceCup keeps the stored value, while the other columns are always
                ' overwritten, with DBNull written as NULL.
                If dtr("CodiceCup").ToString().Trim() <> "" Then
                    sSQL += "      CodiceCup  = " & CStrSQL(dtr("CodiceCup").ToString()) & ", " + vbNewLine
                End If

                sSQL += "      IdDocumento = " & CStrSQL(dtr("IdDocumento")) & ", " + vbNewLine +
                    "      CodiceCig = " & CStrSQL(dtr("CodiceCig")) & ", " + vbNewLine +
                    "      Data = " & IIf(dtr.IsNull("Data"), "NULL", CDataSQL(NTSCDate(dtr("Data")))).ToString() & ", " + vbNewLine +
                    "      NumItem = " & IIf(dtr.IsNull("NumItem"), "NULL", CStrSQL(NTSCStr(dtr("NumItem")))).ToString() & ", " + vbNewLine +
                    "      CodiceCommessaConvenzione = " & IIf(dtr.IsNull("CodiceCommessaConvenzione"), "NULL", CStrSQL(NTSCStr(dtr("CodiceCommessaConvenzione")))).ToString() & " " + vbNewLine

                sSQL += " WHERE Id_DatiGenerali=" & NTSCStr(dtr("Id_DatiGenerali")) &
                        " And Id_DatiOrdineAcquisto=" & NTSCStr(dtr("Id_DatiOrdineAcquisto")) & vbCrLf
                Execute(sSQL)

            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, sSQL)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' True when at least one order row of idBusiness has IdDocumento NULL or empty, since IsNull
    ''' turns NULL into '' before the comparison. Example: three rows, one with NULL IdDocumento,
    ''' gives COUNT 1 and returns True. With no rows the count is 0 and the result is False.
    ''' </summary>
    Public Overridable Function IsRigheOrdineSenzaNumOrdine(ByVal idBusiness As Integer) As Boolean
        Dim sSql As String = ""
        Try

            sSql = "SELECT COUNT(*) FROM LANBERIA_FE_DatiOrdineAcq WHERE Id_DatiGenerali = " & idBusiness & " And IsNull(IdDocumento,'') = '' "
            Return NTSCInt(OpenRecordset(sSql).Rows(0)(0)) > 0

        Catch ex As Exception
            GestErr(ex, Me, sSql)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' True only when the invoice has at least one order row and every one of its rows carries a
    ''' CIG. Example: zero rows gives 0 and 0, so False; two rows both with CIG gives 0 then 2, so
    ''' True; any row with NULL or empty CodiceCig returns False at once.
    ''' </summary>
    Public Overridable Function IsCigValidoInRigheOrdine(ByVal idBusiness As Integer) As Boolean
        Dim sSql As String = ""
        Try


            sSql = "SELECT COUNT(*) FROM LANBERIA_FE_DatiOrdineAcq WHERE Id_DatiGenerali = " & idBusiness & " AND IsNull(CodiceCig,'') = '' "
            Dim dttCount As DataTable = OpenRecordset(sSql)
            If (NTSCInt(dttCount.Rows(0)(0)) > 0) Then
                Return False
            End If


            ' A second count is needed because a zero from the first query cannot tell "all rows
            ' have a CIG" apart from "there are no rows at all".
            sSql = "SELECT COUNT(*) FROM LANBERIA_FE_DatiOrdineAcq WHERE Id_DatiGenerali = " & idBusiness
            dttCount = OpenRecordset(sSql)
            If (NTSCInt(dttCount.Rows(0)(0)) = 0) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me, sSql)
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Overload that drops bUsaContoCoge and passes every other argument on unchanged.
    ''' </summary>
    Public Overridable Function AggiuntaAllegatiAFatturaElettronica(ByVal bUsaContoCoge As Boolean, ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal moduloCogeAttivo As Boolean, ByRef bAddAllegati As Boolean) As Boolean
        Return AggiuntaAllegatiAFatturaElettronica(codditt, tipork, anno, serie, numero, moduloCogeAttivo, bAddAllegati)
    End Function
    ''' <summary>
    ''' Sets bAddAllegati to True when the document identified by company, type, year, series and
    ''' number has the send-attachments flag set to S. It never sets bAddAllegati to False, so the
    ''' caller's initial value remains when the flag is not S or no row is found.
    ''' </summary>
    Public Overridable Function AggiuntaAllegatiAFatturaElettronica(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByVal moduloCogeAttivo As Boolean, ByRef bAddAllegati As Boolean) As Boolean
        Dim sSQL As String = ""
        Dim rec As DataTable = Nothing
        Try
            ' The flag from EXTA, the company's own account record, wins over EXT, the document
            ' account's record. EXTA is joined only for self-billing document types or when the
            ' autofattura/integrazione function returns 'S'.
            sSQL = " SELECT isnull(EXTA.hh_invioallegati,EXT.hh_invioallegati) as hh_invioallegati"
            ' CONTO comes from the table function, given the COGE flag as 'S'/'N' and a
            ' self-billing flag. EXT2 looks for an active extended record for the document's
            ' specific destination (hh_destdiv not 0). EXT then takes the destination-0 record
            ' when EXT2 found nothing, or the same destination otherwise. The ISNUMERIC test on
            ' pafe2.hh_valore keeps only numeric-looking values before the cast to int. The INNER
            ' JOIN on anagra drops the row when the account is not in anagra.
            sSQL &= " FROM TestMag F " &
                    "   Left Join tabtpbf AS bf" &
                    " ON F.codditt = bf.codditt" &
                    " And F.tm_tipobf = bf.tb_codtpbf" &
                    "    Left Join LANBERIA_FE_Parametri As pafe" &
                    "        On pafe.codditt = bf.codditt" &
                    "        And pafe.hh_valore= cast(bf.tb_codtpbf as varchar(15))" &
                    "        And pafe.hh_codice in ('tipoBollaFatturaSelfBilling')" &
                    "    Left Join LANBERIA_FE_Parametri As pafe2" &
                    "          On pafe2.codditt = bf.codditt" &
                    "           And pafe2.hh_codice = 'contoClienteDitta'" &
                    "        And ISNUMERIC(rtrim(ltrim(pafe2.hh_valore)) + 'e0') = 1" &
                    "   OUTER APPLY dbo.Fnc_LANBERIA_FE_Conto(F.codditt,F.tm_tipork,F.tm_anno,F.tm_serie ,F.tm_numdoc," & CStrSQL(IIf(moduloCogeAttivo, "S", "N")) & " , CASE WHEN (pafe.hh_valore Is Not null oR dbo.fnc_LANBERIA_FE_IsAutofatturaOrIntegrazione(F.codditt, F. tm_tipork, F.tm_anno, F.tm_serie, F.tm_numdoc)='S' )  " &
                                                                              " THEN 'S' ELSE 'N' end, 'N') As CONTO" &
                    "   INNER JOIN anagra an On CONTO.codditt=an.codditt And CONTO.hh_conto=an.an_conto " &
                    "   Left Join LANBERIA_vw_AnagraExt EXT2" &
                    "       On CONTO.codditt = EXT2.codditt" &
                    "       And (" &
                    "              ( CONTO.hh_modulocogeattivo = 1 And CONTO.hh_conto = EXT2.hh_conto And CONTO.hh_conto = CONTO.hh_contotm)" &
                    "          Or ( CONTO.hh_modulocogeattivo = 0 And CONTO.hh_conto = EXT2.hh_conto)" &
                    "       )" &
                    "       And EXT2.hh_destdiv = CONTO.hh_destdiv" &
                    "       And CONTO.hh_destdiv <> 0" &
                    "       And EXT2.hh_stato = 'A'" &
                    "    LEFT Join LANBERIA_vw_AnagraExt EXT " &
                    "        On CONTO.codditt=EXT.codditt " &
                    "        And CONTO.hh_conto = EXT.hh_conto" &
                    "       And (" &
                    "           (EXT2.codditt Is NULL And EXT.hh_destdiv = 0)" &
                    "           Or (EXT2.codditt Is Not NULL And EXT.hh_destdiv = CONTO.hh_destdiv)" &
                    "       )" &
                    "       And EXT.hh_stato = 'A'" &
                    "    LEFT Join LANBERIA_vw_AnagraExt EXTA " &
                    "        On CONTO.codditt=EXTA.codditt " &
                    "        AND (pafe.hh_valore IS NOT NULL  OR dbo.fnc_LANBERIA_FE_IsAutofatturaOrIntegrazione(F.codditt, F. tm_tipork, F.tm_anno, F.tm_serie, F.tm_numdoc)='S' )" &
                    "       AND EXTA.hh_conto = cast(pafe2.hh_valore as int)" &
                    "       And EXTA.hh_stato = 'A'" &
                    "  WHERE F.codditt=" & CStrSQL(codditt) &
                    "   AND F.tm_tipork = " & CStrSQL(tipork) &
                    "   AND F.tm_anno = " & anno &
                    "   AND F.tm_serie = " & CStrSQL(serie) &
                    "   AND F.tm_numdoc = " & numero

            rec = OpenRecordset(sSQL)
            If rec.Rows.Count > 0 Then
                ' The comparison ignores case, so "s" also enables attachments. No rows, or any
                ' other value, leaves bAddAllegati as it was.
                If NTSCStr(rec.Rows(0)("hh_invioallegati")).ToUpper() = "S" Then
                    bAddAllegati = True
                End If
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, sSQL)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Replaces the automatically generated attachments of idBusiness with the files in
    ''' listaAllegati, all inside one transaction on a connection opened here. New IDs continue
    ''' after the highest ID left in the table. Example: surviving rows with IDs 1 and 4 give a max
    ''' of 4, so two files get 5 and 6; an empty table gives isnull 0, so the first file gets 1.
    ''' </summary>
    Public Overridable Function PopolaTabellaAllegati(ByVal idBusiness As Integer, ByVal listaAllegati As List(Of String), ByRef strErrore As String) As Boolean
        Dim sSql As String = ""
        Dim objData() As Byte = Nothing
        Dim maxIdAll As Integer = 0
        Dim cn As DbConnection = Nothing
        Dim dtr As DataTable = Nothing
        Try
            cn = ApriDB()
            ApriTrans(cn)

            ' Only rows with Manuale 'N' and DaPrimaNota 'N' are deleted, so running this again
            ' does not duplicate generated attachments, and manual or prima-nota attachments keep
            ' their IDs.
            sSql = "DELETE LANBERIA_FE_Allegati WHERE Manuale ='N' and DaPrimaNota='N' and Id_DatiGenerali =" & idBusiness
            Execute(sSql, , cn)

            sSql = "select isnull(max(ID_Allegati),0) as maxIdAll from  LANBERIA_FE_Allegati WHERE  Id_DatiGenerali =" & idBusiness

            dtr = OpenRecordset(sSql)
            If dtr.Rows.Count > 0 Then
                If NTSCInt(dtr.Rows(0)("maxIdAll")) > 0 Then
                    maxIdAll = NTSCInt(dtr.Rows(0)("maxIdAll"))
                End If
            End If

            ' A Nothing list skips the loop: the delete alone is committed, which leaves only the
            ' surviving attachments.
            If listaAllegati IsNot Nothing Then
                For Each allegato In listaAllegati
                    ' A file that cannot be read rolls back everything, including the delete, and
                    ' returns False, with strErrore already filled in by GetStreamFile.
                    If GetStreamFile(allegato, objData, strErrore) = False Then
                        If IsInTrans Then AnnullaTrans()
                        Return False
                    End If

                    maxIdAll += 1

                    ' Name and extension come from the path, e.g. C:\doc\fattura.pdf gives
                    ' fattura.pdf and .pdf (the extension keeps its dot). The file bytes go in as
                    ' the @ImageData parameter, not as text in the SQL.
                    sSql = "INSERT INTO LANBERIA_FE_Allegati " +
                    "(ID_DatiGenerali, ID_Allegati, NomeAttachment, FormatoAttachment, [Attachment])" +
                    " VALUES " +
                    "(" & idBusiness & "," & maxIdAll & "," + CStrSQL(Path.GetFileName(allegato)) & "," +
                        CStrSQL(Path.GetExtension(allegato)) + ",@ImageData)"

                    Dim cmd = New SqlCommand(sSql, cn)
                    ' The command must be tied to traDb, the transaction started by ApriTrans on
                    ' cn, so these inserts commit or roll back together with the delete.
                    cmd.Transaction = traDb
                    cmd.Parameters.Add("@ImageData", SqlDbType.VarBinary).Value = objData
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()

                Next
            End If

            ' Commits only after every file has been inserted.
            ChiudiTrans()
            Return True
        Catch ex As Exception
            ' Exceptions do not reach the caller. The full exception text goes to strErrore, any
            ' open transaction is rolled back, and the function falls through to its default
            ' Boolean result, False.
            strErrore = ex.ToString()
            If IsInTrans Then AnnullaTrans()
        End Try
    End Function


    ''' <summary>
    ''' Reads the whole file into stream. The ReDim upper bound is Length-1, so a 1,024-byte file
    ''' gives indices 0 to 1023, and an empty file gives a zero-length array. FileShare.Read lets
    ''' other readers open the file at the same time. On failure msgErrore gets the exception text,
    ''' the stream is released, and the function returns its default False.
    ''' </summary>
    Public Overridable Function GetStreamFile(ByVal pathFile As String, ByRef stream As Byte(), ByRef msgErrore As String) As Boolean
        Dim fs As FileStream = Nothing
        Try
            fs = New FileStream(pathFile, FileMode.Open, FileAccess.Read, FileShare.Read)
            ReDim stream(NTSCInt(fs.Length - 1))
            fs.Read(stream, 0, NTSCInt(fs.Length))
            fs.Close()
            fs.Dispose()
            Return True
        Catch ex As Exception
            msgErrore = ex.ToString()
            If fs IsNot Nothing Then fs.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Lists the actions as cod/val pairs ordered by hh_order. Type 'N' is always included, 'S' is
    ''' added for SDI actions and 'E' for DocEasy actions. Example: both flags True gives IN
    ''' ('N','S','E'). A blank statoPartenza applies no state filter. Returns True only when at
    ''' least one action is found.
    ''' </summary>
    Public Overridable Function GetAzioniDisponibili(ByVal statoPartenza As String, ByVal bAzioniSdi As Boolean, ByVal bAzioniDocEasy As Boolean, ByRef dttAzioni As DataTable) As Boolean
        Dim sSql As String = ""
        Dim stringaTipiAzioni As String = ""
        Try
            stringaTipiAzioni = "('N'"
            If bAzioniSdi = True Then stringaTipiAzioni = stringaTipiAzioni + ",'S'"
            If bAzioniDocEasy = True Then stringaTipiAzioni = stringaTipiAzioni + ",'E'"
            stringaTipiAzioni = stringaTipiAzioni + ")"

            sSql = "SELECT hh_azione cod, hh_descr val FROM LANBERIA_FE_TabAzioni WHERE hh_tipo IN " & stringaTipiAzioni
            If statoPartenza.Trim().ToString() <> "" Then
                sSql = sSql & " AND hh_stato = " & CStrSQL(statoPartenza)
            End If
            sSql = sSql + " ORDER BY hh_order  "

            dttAzioni = OpenRecordset(sSql)

            Return dttAzioni.Rows.Count > 0
        Catch ex As Exception
            ' On error the result is False, and dttAzioni may still hold what the caller passed
            ' in.
            GestErr(ex, Me, sSql)
        End Try
    End Function

    ''' <summary>
    ''' With a single key the answer comes from bit 512 of ModuliExtAzienda; with MultiKey "S" it
    ''' comes from the tb_mod3_10 column of the TABINSG record with code "1" read through
    ''' ValCodiceDb. Missing data gives False.
    ''' </summary>
    Public Overridable Function IsModuloAnaGenAttivo() As Boolean
        Dim bRet As Boolean = False
        Try


            If oApp.ActKey.MultiKey <> "S" Then

                If (oApp.ActKey.ModuliExtAzienda And 512) <> 0 Then _
                bRet = True
            Else
                Dim dtrCntb As New DataTable
                ValCodiceDb("1", "", "TABINSG", "N", "", dtrCntb)
                If dtrCntb.Rows.Count > 0 Then
                    If NTSCStr(dtrCntb.Rows(0)("tb_mod3_10")) = "S" Then
                        bRet = True
                    End If
                End If
            End If

            Return bRet
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function


    ''' <summary>
    ''' Both checks must say S: the first character of the Moduli registry string under the
    ''' profile's ActKey, then tabinsg.tb_mod_1 read from the first row returned. Example: a
    ''' registry value starting "S" with tb_mod_1 "s" returns True after ToUpper; a registry value
    ''' starting "N" returns False without querying the table.
    ''' </summary>
    Public Overridable Function IsModuloCOGEAttivo() As Boolean
        Dim sSql As String = ""
        Try


            Dim bAttivo As String = NTSCStr(GetSettingReg("Business", oApp.Profilo & "\ActKey", "Moduli", ""))
            bAttivo = bAttivo.Substring(0, 1).ToUpper()

            If bAttivo = "S" Then
                bAttivo = "N"
                sSql = "SELECT tb_mod_1 FROM tabinsg"
                Dim tabInsg As DataTable = OpenRecordset(sSql)
                If tabInsg.Rows.Count > 0 Then
                    bAttivo = NTSCStr(tabInsg.Rows(0)("tb_mod_1")).ToUpper()
                End If
                If bAttivo = "S" Then
                    Return True
                End If
            End If

            Return False
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Plain accessor over IsModuloCOGEEasyAttivoValue: it returns whatever value was last assigned
    ''' and runs no database check.
    ''' </summary>
    Public Property IsModuloCOGEEasyAttivoPro As Boolean
        Get
            Return IsModuloCOGEEasyAttivoValue
        End Get
        Set(value As Boolean)
            IsModuloCOGEEasyAttivoValue = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the COGE and CONAI checks, this one reads only tabinsg.tb_mod3_11 and ignores the
    ''' registry. No rows, or any value other than S or s, gives False.
    ''' </summary>
    Public Overridable Function IsModuloCOGEEasyAttivo() As Boolean
        Dim sSql As String = ""
        Try


            Dim bAttivo As String = "N"
            sSql = "SELECT tb_mod3_11 FROM tabinsg"
            Dim tabInsg As DataTable = OpenRecordset(sSql)
            If tabInsg.Rows.Count > 0 Then
                bAttivo = NTSCStr(tabInsg.Rows(0)("tb_mod3_11")).ToUpper()
            End If
            If bAttivo = "S" Then
                Return True
            End If
            Return False
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function


    ''' <summary>
    ''' Same two-step check as IsModuloCOGEAttivo, but it uses the twelfth character (index 11) of
    ''' the registry Moduli string and the tb_mod_12 column of tabinsg.
    ''' </summary>
    Public Overridable Function IsModuloCONAIAttivo() As Boolean
        Dim sSql As String = ""
        Try


            Dim bAttivo As String = NTSCStr(GetSettingReg("Business", oApp.Profilo & "\ActKey", "Moduli", ""))

            bAttivo = bAttivo.Substring(11, 1).ToUpper()

            If bAttivo = "S" Then
                bAttivo = "N"
                sSql = "SELECT tb_mod_12 FROM tabinsg"
                Dim tabInsg As DataTable = OpenRecordset(sSql)
                If tabInsg.Rows.Count > 0 Then
                    bAttivo = NTSCStr(tabInsg.Rows(0)("tb_mod_12")).ToUpper()
                End If
                If bAttivo = "S" Then
                    Return True
                End If
            End If

            Return False
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

End Class

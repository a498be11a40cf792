' Records and checks electronic-invoice documents in two check tables. One method reports whether
' a document key is already listed in the import-check table for a given run. The other copies a
' grid of documents into the console-check table under a fresh run number, runs the anomaly
' analysis on the same connection and transaction, and reads back only the flagged rows. In both
' methods an error goes to GestErr and the caller gets False.
Imports System.Data.Common
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports SytaVan.CLN_FE_STD
Imports SytaVan.CLD__COGE
Imports System.Text.RegularExpressions
Imports System.Data.SqlClient

Partial Public Class CLDQQCOFE
    Inherits CLD__BASE

    ''' <summary>
    ''' Reports, through bDocGiaCensito, whether the document in drDocEscluso is already in
    ''' LANBERIA_FE_CheckImport for run instid. The document is identified by its company, type,
    ''' year, series and number. The return value only says whether the check ran without an
    ''' exception; the flag carries the answer.
    ''' </summary>
    Public Overridable Function ImportCheckGiaEsiste(ByVal instid As Integer, ByRef dbConn As DbConnection, ByVal drDocEscluso As DataRow, ByRef bDocGiaCensito As Boolean) As Boolean

        Dim strSql As String = ""
        Dim dt As DataTable = Nothing

        Try
            ' The flag is reset first, so it stays False if the query fails and the error path
            ' returns False.
            bDocGiaCensito = False

            ' Text values pass through CStrSQL and the number through NTSCInt, while the year is
            ' written as it stands. The leading 1=1 lets every condition start with "and".
            strSql = "select count(*) from [LANBERIA_FE_CheckImport] with (nolock)
where 1=1 
  and ic_instid=" & instid & " 
  and codditt=" & CStrSQL(drDocEscluso("codditt")) & " 
  and ic_tipork=" & CStrSQL(drDocEscluso("tm_tipork")) & " 
  and ic_anno=" & drDocEscluso("tm_anno").ToString & " 
  and ic_serie=" & CStrSQL(drDocEscluso("tm_serie")) & " 
  and ic_numdoc=" & NTSCInt(drDocEscluso("tm_numdoc")) & " "

            dt = OpenRecordset(strSql)
            Execute(strSql, , dbConn)

            'se ho un solo record allora il documento scaturente l'anomalia e' gia inserito
            If dt.Rows.Count > 0 Then
                ' Only a count of exactly 1 sets the flag. For example, 0 leaves it False, and so
                ' does 2.
                If NTSCInt(dt.Rows(0)(0)) = 1 Then
                    bDocGiaCensito = True
                End If
            End If

            Return True

        Catch ex As Exception
            ' GestErr handles the exception. Returning False tells the caller the check did not
            ' complete, with bDocGiaCensito still False.
            Call GestErr(ex, Me)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Copies the rows shown in dtFeConsolle into LANBERIA_FE_CheckConsolle under a new run number,
    ''' runs the anomaly analysis, then loads the flagged rows into dsCheckFe as CHECK_FE. The run
    ''' number is handed back in instid.
    ''' </summary>
    Public Overridable Function UpdTabCheckConsolle(ByVal strChekType As String, ByRef dtFeConsolle As System.Data.DataTable, ByVal codditt As String, ByVal anno As Integer, ByVal TipoDoc As String, ByVal daSerie As String, ByVal aSerie As String, ByVal daNumero As Integer, ByVal aNumero As Integer, ByVal daConto As Integer, ByVal aConto As Integer, ByVal daData As Date, ByVal aData As Date, ByVal Stato As String, ByVal StatoDocEasy As String, ByVal TipoCli As String, ByVal bModuloCogeAttivo As Boolean, ByRef instid As Integer, ByRef dsCheckFe As DataSet, ByRef strErrCheckFe As String) As Boolean

        Dim strSql As String = ""
        Dim dt As DataTable = Nothing
        Dim dbConn As DbConnection = Nothing

        Try

            ' The connection and transaction opened here are shared by the run-number lock, the
            ' inserts, AnalisiIncongruenze and the final read. All of them become permanent
            ' together at ChiudiTrans or are undone together.
            dbConn = ApriDB()
            ApriTrans(dbConn)

            '********************* INSERIMENTO IN [LANBERIA_FE_CheckConsolle]
            strSql = "SELECT IsNull(MAX(cc_instid),0) FROM LANBERIA_FE_CheckConsolle WITH (TABLOCKX, HOLDLOCK) "
            dt = OpenRecordset(strSql, , dbConn)
            ' The next run number is the highest stored plus one. For example, a highest of 41
            ' gives 42, and an empty table gives 0 + 1 = 1. It is read in the transaction under the
            ' table's lock, so a check started meanwhile waits and takes the next number.
            instid = NTSCInt(dt.Rows(0).Item(0)) + 1

            Dim strCampi As String = ""
            Dim strValori As String = ""
            Dim row As Data.DataRow = Nothing

            ' The column list is built once per run. Each value string built below must list its
            ' values in exactly this order, since the INSERT matches columns and values by
            ' position.
            strCampi = "[cc_instid]" &
                        ",[codditt]" &
                        ",[cc_Anomalia]" &
                        ",[xx_selezionato]" &
                        ",[hh_prog]" &
                        ",[hh_xxconto]" &
                        ",[hh_xxconto_des]" &
                        ",[hh_tipoDoc]" &
                        ",[hh_tipork]" &
                        ",[xx_tipork]" &
                        ",[hh_anno]" &
                        ",[hh_serie]" &
                        ",[hh_numdoc]" &
                        ",[xx_datdoc]" &
                        ",[hh_xxtotdoc]" &
                        ",[hh_Id_DatiGenerali]" &
                        ",[hh_Id_BusinessFile]" &
                        ",[hh_obbl_CIG]" &
                        ",[xx_stato]" &
                        ",[xx_stato_sdi]" &
                        ",[hh_xxdest]" &
                        ",[hh_xxdest_des]" &
                        ",[hh_xxpiva]" &
                        ",[hh_xxcodfis]" &
                        ",[hh_xxtipobf]" &
                        ",[hh_xxtipobf_des]" &
                        ",[hh_bolloindoc]" &
                        ",[hh_xxbollo]" &
                        ",[xx_righe_cig]" &
                        ",[hh_beneficiario]" &
                        ",[hh_causale]" &
                        ",[hh_note]" &
                        ",[xx_stato_pa]" &
                        ",[xx_stato_doceasy]" &
                        ",[xx_nome_file_orig]" &
                        ",[xx_id_sdi]" &
                        ",[xx_data_invio_sdi]" &
                        ",[xx_data_presa_carico_pa]" &
                        ",[xx_u_msg_id_pec]" &
                        ",[xx_data_gen_xml]" &
                        ",[xx_tipo_arch]" &
                        ",[hh_note_descr]" &
                        ",[xx_tipo]" &
                        ",[hh_num_fatt_manuale]" &
                        ",[numeroregistrazione]" &
                        ",[dataregistrazione]"

            'Popolo le informazioni per i campi
            For Each row In dtFeConsolle.Rows

                ' Each document is inserted with an empty cc_Anomalia and xx_selezionato set to S.
                ' Numbers go through NTSCInt, or NTSCDec with CDblSQL; dates go through CDataSQL
                ' of their text; text goes through CStrSQL. The final read keeps only rows whose
                ' cc_Anomalia is non-empty, so a document reaches CHECK_FE only if that column is
                ' filled in before the read.
                strValori = instid &
                           "," & CStrSQL(codditt) &
                           "," & CStrSQL("") &
                           "," & CStrSQL("S") &
                           "," & NTSCInt(row("hh_prog")).ToString &
                           "," & NTSCInt(row("hh_xxconto")).ToString &
                           "," & CStrSQL(row("hh_xxconto_des")) &
                           "," & CStrSQL(row("hh_tipoDoc")) &
                           "," & CStrSQL(row("hh_tipork")) &
                           "," & CStrSQL(row("xx_tipork")) &
                           "," & NTSCInt(row("hh_anno")).ToString &
                           "," & CStrSQL(row("hh_serie")) &
                           "," & NTSCInt(row("hh_numdoc")).ToString &
                           "," & CDataSQL(row("xx_datdoc").ToString) &
                           "," & CDblSQL(NTSCDec(row("hh_xxtotdoc"))) &
                           "," & NTSCInt(row("hh_id_datigenerali")).ToString &
                           "," & NTSCInt(row("hh_Id_BusinessFile")).ToString &
                           "," & CStrSQL(row("hh_obbl_CIG")) &
                           "," & CStrSQL(row("xx_stato")) &
                           "," & CStrSQL(row("xx_stato_sdi")) &
                           "," & NTSCInt(row("hh_xxdest")).ToString &
                           "," & CStrSQL(row("hh_xxdest_des")) &
                           "," & CStrSQL(row("hh_xxpiva")) &
                           "," & CStrSQL(row("hh_xxcodfis")) &
                           "," & NTSCInt(row("hh_xxtipobf")).ToString &
                           "," & CStrSQL(row("hh_xxtipobf_des")) &
                           "," & CStrSQL(row("hh_bolloindoc")) &
                           "," & CDblSQL(NTSCDec(row("hh_xxbollo"))) &
                           "," & NTSCInt(row("xx_righe_cig")).ToString &
                           "," & CStrSQL(row("hh_beneficiario")) &
                           "," & CStrSQL(row("hh_causale")) &
                           "," & CStrSQL(row("hh_note")) &
                           "," & CStrSQL(row("xx_stato_pa")) &
                           "," & CStrSQL(row("xx_stato_doceasy")) &
                           "," & CStrSQL(row("xx_nome_file_orig")) &
                           "," & CStrSQL(row("xx_id_sdi")) &
                           "," & CDataSQL(row("xx_data_invio_sdi").ToString) &
                           "," & CDataSQL(row("xx_data_presa_carico_pa").ToString) &
                           "," & CStrSQL(row("xx_u_msg_id_pec")) &
                           "," & CDataSQL(row("xx_data_gen_xml").ToString) &
                           "," & CStrSQL(row("xx_tipo_arch")) &
                           "," & CStrSQL(row("hh_note_descr")) &
                           "," & CStrSQL(row("xx_tipo")) &
                           "," & CStrSQL(row("hh_num_fatt_manuale")) &
                           "," & NTSCInt(row("numeroregistrazione")).ToString &
                           "," & CDataSQL(row("dataregistrazione").ToString) &
                                ""

                strSql = "insert into [LANBERIA_FE_CheckConsolle] (" & strCampi & ") VALUES (" & strValori & ")"
                ' An Execute result of -1 counts as failure: the transaction is rolled back, the
                ' connection closed and an NTSException thrown. The Catch below then passes it to
                ' GestErr, so the method returns False and no row of the run is kept.
                If Execute(strSql, , dbConn) = -1 Then
                    If IsInTrans() Then
                        AnnullaTrans()
                    End If
                    dbConn.Close()
                    Throw New NTSException(oApp.Tr(Me, 0, "Si è verificato un errore - Routine: LoadCheckFe"))
                End If
            Next

            ' Dropping any earlier CHECK_FE table lets the final OpenRecordset fill it afresh
            ' instead of mixing in rows from a previous run.
            If Not dsCheckFe Is Nothing AndAlso dsCheckFe.Tables.Contains(DT_CHECK_FE) Then dsCheckFe.Tables.Remove(DT_CHECK_FE)
            ' AnalisiIncongruenze receives the new instid and the open dbConn, so it works on the
            ' rows just inserted inside the same uncommitted transaction. If it reports failure,
            ' the whole run is rolled back and nothing is loaded.
            If Not AnalisiIncongruenze(strChekType, codditt, anno, TipoDoc, daSerie, aSerie, daNumero, aNumero, daConto, aConto, daData, aData, Stato, StatoDocEasy, TipoCli, bModuloCogeAttivo, instid, dbConn) Then
                If IsInTrans() Then
                    AnnullaTrans()
                End If
                dbConn.Close()
                Return False
            End If

            ' The attachment count comes from LANBERIA_FE_Allegati grouped by ID_DatiGenerali. The
            ' join also requires xx_stato other than IMP, so rows in state IMP, and rows without
            ' attachments, get 0 through isnull. Rows are ordered by year, number, date, series
            ' and type.
            strSql = "select CKC.*,isnull(ALG.NumAllegati,0) as xx_NumAllegati FROM LANBERIA_FE_CheckConsolle CKC
left Join 
   (select ID_DatiGenerali,count(ID_Allegati) as NumAllegati from LANBERIA_FE_Allegati group by ID_DatiGenerali) ALG 
on 
   CKC.hh_id_datigenerali = ALG.ID_DatiGenerali 
   and CKC.xx_stato<>'IMP' 

where 1=1 
   and cc_instid = " & instid & "
   and CKC.codditt = " & CStrSQL(codditt) & "
   and (CKC.cc_Anomalia is not null and CKC.cc_Anomalia <>'') 
order by hh_anno,hh_numdoc,xx_datdoc,hh_serie,xx_tipork"

            ' The flagged rows land in dsCheckFe under DT_CHECK_FE. They are read on dbConn so
            ' that they include the changes not yet committed.
            OpenRecordset(strSql, , DT_CHECK_FE, dsCheckFe, dbConn)

            ' Committing only after the read means the inserted rows and the analysis results
            ' become permanent together.
            ChiudiTrans()
            If dbConn.State = ConnectionState.Open Then
                dbConn.Close()
            End If

            Return True

        Catch ex As Exception
            ' This branch has no Return, so after GestErr the Function falls through to its
            ' default Boolean, False. The open-state check on dbConn avoids closing it a second
            ' time after the insert-failure path has already closed it.
            If IsInTrans() Then
                AnnullaTrans()
            End If
            If dbConn IsNot Nothing AndAlso dbConn.State = ConnectionState.Open Then
                dbConn.Close()
            End If
            Call GestErr(ex, Me)
        End Try

    End Function

End Class

' Data-access helpers for company, causal and analytic-account tables, the FEPA log table,
' attachment storage, order and document lookups, plus plain data classes used to carry analytic
' distribution lines. Most methods build SQL text with CStrSQL and CDataSQL and run it through
' OpenRecordset or Execute on the same object. Errors follow three conventions: the FaepCADC_
' lookups return False and fill a ByRef message, several helpers hand the exception to GestErr,
' and a few rethrow it as NTSException. FaepCADC_LogGetTable supplies an empty table whose new
' rows are then written one at a time by FaepCADC_LogInsertRecord. RigaCADC holds a pair of
' RigaCADCx lines, and each RigaCADCx points to the per-dimension flag holders RichDimCauCADC and
' RichDimContoCADC.
Option Strict Off
Option Explicit On

Imports Ionic.BZip2
Imports LanveRen.BusinessFile.FepaRES
Imports LanveRen.BusinessFile
Imports SytaVan.CLN__STD
Imports SytaVan.NTSAzienda
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports System.Reflection
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Security
Imports System.Security.Cryptography
Imports System.Data.Common
Imports SytaVan.CLN__APP
Imports LanveRen.NBALWebService.UblOrder

Partial Public Class CLDHHBUSF
    Inherits CLD__BASE

#Region " Modulo CA-DC/ESCOMP Import "

    ''' <summary>
    ''' Fills dttout with every tabpecx row for the company code. It returns True even when no row
    ''' matches, so the caller must check dttout.Rows.Count itself.
    ''' </summary>
    Public Function FaepCADC_GetTabpecx(ByVal strDitta As String, ByRef dttout As DataTable, ByRef strMsgError As String) As Boolean
        Dim strSQL As String = ""

        strMsgError = ""

        Try
            strSQL = "SELECT * FROM tabpecx WHERE codditt = " & CStrSQL(strDitta)
            dttout = OpenRecordset(strSQL)

            FaepCADC_GetTabpecx = True

        Catch objException As Exception
            Dim st As StackTrace = New StackTrace(objException, True)
            ' The message joins the runtime type name, the current method name, the tail of the
            ' stack trace text with line breaks removed (a pointer to the failing line), and the
            ' exception text. It is appended to strMsgError, which was cleared at entry, so it
            ' holds only this error.
            strMsgError = strMsgError & "Modulo:" & Me.[GetType]().ToString() & " - Metodo:" & System.Reflection.MethodBase.GetCurrentMethod().Name & " - Linea:" & VB.Right(st.ToString(), 7).Replace(vbCrLf, "") & " - Error:" & objException.Message & vbCrLf
            FaepCADC_GetTabpecx = False
        End Try
    End Function

    ''' <summary>
    ''' Returns in strSegnoCF the trimmed cs_darave of the causal's first CAUCSET line, or an empty
    ''' string when the causal has no lines. For example, lines riga 1 = "D" and riga 2 = "A" give
    ''' "D".
    ''' </summary>
    Public Function FaepCADC_GetSegnoContoCf(ByVal nCodCauCG As Integer, ByRef strSegnoCF As String, ByRef strMsgError As String) As Boolean
        Dim dtrMov As New DataTable
        Dim strSQL As String = ""

        strMsgError = ""

        Try
            strSegnoCF = ""

            ' TOP 1 combined with ORDER BY cs_riga makes the lowest-numbered line decide the sign.
            ' Without the ORDER BY, the row returned would be left to the database.
            strSQL = "SELECT TOP 1 cs_darave FROM CAUCSET WHERE cs_codcauc = " & NTSCStr(nCodCauCG) & " ORDER BY cs_riga "
            dtrMov = OpenRecordset(strSQL)
            If dtrMov.Rows.Count > 0 Then
                strSegnoCF = NTSCStr(dtrMov.Rows(0).Item("cs_darave")).Trim()
            End If

            FaepCADC_GetSegnoContoCf = True

        Catch objException As Exception
            Dim st As StackTrace = New StackTrace(objException, True)
            strMsgError = strMsgError & "Modulo:" & Me.[GetType]().ToString() & " - Metodo:" & System.Reflection.MethodBase.GetCurrentMethod().Name & " - Linea:" & VB.Right(st.ToString(), 7).Replace(vbCrLf, "") & " - Error:" & objException.Message & vbCrLf
            FaepCADC_GetSegnoContoCf = False
        Finally
            ' This runs on both the success and the error path. The caller only ever receives the
            ' string, never the table.
            dtrMov.Clear()
            dtrMov.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' The plan code is quoted through CStrSQL, while the integer account is placed in the text as
    ''' a bare number.
    ''' </summary>
    Public Function FaepCADC_GetAnagContoCa(ByVal strPdcCADC As String, ByVal codContoCA As Integer, ByRef dttout As DataTable, ByRef strMsgError As String) As Boolean
        Dim strSQL As String = ""

        strMsgError = ""

        Try
            strSQL = String.Format("select * from anagca2 where ac_codpcca = {0} and ac_conto  = {1}", CStrSQL(strPdcCADC), codContoCA)
            dttout = OpenRecordset(strSQL)

            FaepCADC_GetAnagContoCa = True

        Catch objException As Exception
            Dim st As StackTrace = New StackTrace(objException, True)
            strMsgError = strMsgError & "Modulo:" & Me.[GetType]().ToString() & " - Metodo:" & System.Reflection.MethodBase.GetCurrentMethod().Name & " - Linea:" & VB.Right(st.ToString(), 7).Replace(vbCrLf, "") & " - Error:" & objException.Message & vbCrLf
            FaepCADC_GetAnagContoCa = False
        End Try
    End Function


    ''' <summary>
    ''' Returns the anacent2 rows for one company, plan pair, CG account and default CA account,
    ''' with descriptions added from anagca2 and four lookup tables. Left joins keep the row when a
    ''' description is missing; that column then comes back null.
    ''' </summary>
    Public Function FaepCADC_GetDimContoCaFromRip(ByVal strDitta As String,
                                                  ByVal strPdcCG As String, ByVal codContoCG As Integer,
                                                  ByVal strPdcCADC As String, ByVal codContoCADefault As Integer,
                                                  ByRef dttout As DataTable, ByRef strMsgError As String) As Boolean
        Dim strSQL As String = ""

        strMsgError = ""

        Try
            strSQL = "select anacent2.*,ac_descr1, ac_accperi,tb_descena,tb_descfam,tb_desdivi,tb_desstab from anacent2 " &
                     "left join anagca2 on anacent2.anc2_codpcca = anagca2.ac_codpcca and anacent2.anc2_contoca = anagca2.ac_conto " &
                     "left join tabcena on anacent2.codditt = tabcena.codditt and anacent2.anc2_codcena = tabcena.tb_codcena " &
                     "left join tabcfam on anacent2.codditt = tabcfam.codditt and anacent2.anc2_codcfam = tabcfam.tb_codcfam " &
                     "left join tabdivi on anacent2.codditt = tabdivi.codditt and anacent2.anc2_coddivi = tabdivi.tb_coddivi " &
                     "left join tabstab on anacent2.codditt = tabstab.codditt and anacent2.anc2_codstab = tabstab.tb_codstab " &
                     "where " & String.Format("     anacent2.codditt = {0} and anc2_codpcon = {1} and anc2_codpcca = {2} ", CStrSQL(strDitta), CStrSQL(strPdcCG), CStrSQL(strPdcCADC)) &
                      String.Format("     and anc2_conto = {0} and anc2_contoca = {1}", codContoCG, codContoCADefault)
            dttout = OpenRecordset(strSQL)

            FaepCADC_GetDimContoCaFromRip = True

        Catch objException As Exception
            Dim st As StackTrace = New StackTrace(objException, True)
            strMsgError = strMsgError & "Modulo:" & Me.[GetType]().ToString() & " - Metodo:" & System.Reflection.MethodBase.GetCurrentMethod().Name & " - Linea:" & VB.Right(st.ToString(), 7).Replace(vbCrLf, "") & " - Error:" & objException.Message & vbCrLf
            FaepCADC_GetDimContoCaFromRip = False
        End Try
    End Function

    ''' <summary>
    ''' Fills dttout with the tabcaca rows for the given causal code. It returns True even when none
    ''' exist.
    ''' </summary>
    Public Function FaepCADC_GetCauCA(ByVal codCauCADC As Integer, ByRef dttout As DataTable, ByRef strMsgError As String) As Boolean
        Dim strSQL As String = ""

        strMsgError = ""

        Try
            strSQL = String.Format("Select * from tabcaca where tb_codcaca = {0}", codCauCADC)
            dttout = OpenRecordset(strSQL)

            FaepCADC_GetCauCA = True

        Catch objException As Exception
            Dim st As StackTrace = New StackTrace(objException, True)
            strMsgError = strMsgError & "Modulo:" & Me.[GetType]().ToString() & " - Metodo:" & System.Reflection.MethodBase.GetCurrentMethod().Name & " - Linea:" & VB.Right(st.ToString(), 7).Replace(vbCrLf, "") & " - Error:" & objException.Message & vbCrLf
            FaepCADC_GetCauCA = False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when TABESCO's tb_gestcadp flag is "S" for the code that applies to the
    ''' registration date. The code comes from the company's TABANAZ row: tb_escomp normally, or
    ''' tb_escompp when the registration year is lower than tb_escomp.
    ''' </summary>
    Public Function FaepCADC_IsModuloCADC_Escomp_Attivo(ByVal strDitta As String, ByVal dtDatReg As Date, ByRef strMsgError As String) As Boolean
        Dim strSQL As String = ""
        Dim dtrEsco As DataTable
        Dim strGestCADP As String = "N"
        Dim dtrTabAnaz As New DataTable
        Dim nCodEsco As Integer = 0
        strMsgError = ""

        Try
            ' ValCodiceDb fills dtrTabAnaz for the company. When it fails, the method returns
            ' False with a message and throws nothing. Rows(0) below relies on a successful call
            ' producing at least one row.
            If Not ValCodiceDb(strDitta, strDitta, "TABANAZ", "S", "", dtrTabAnaz) Then
                strMsgError = strMsgError & "Modulo:" & Me.[GetType]().ToString() _
                        & " - Metodo:" & System.Reflection.MethodBase.GetCurrentMethod().Name _
                        & " - ERRORE in fase di lettura dati ditta:" & strDitta & vbCrLf
                FaepCADC_IsModuloCADC_Escomp_Attivo = False
                Exit Function
            End If

            nCodEsco = NTSCInt(dtrTabAnaz.Rows(0).Item("tb_escomp"))
            ' The year of dtDatReg is compared with tb_escomp as a number. Only a strictly lower
            ' year switches to tb_escompp; an equal year keeps tb_escomp.
            If (dtDatReg.Year < NTSCInt(dtrTabAnaz.Rows(0).Item("tb_escomp"))) Then
                nCodEsco = NTSCInt(dtrTabAnaz.Rows(0).Item("tb_escompp"))
            End If

            strSQL = "Select tb_gestcadp From TABESCO Where codditt=" & CStrSQL(strDitta) & " AND tb_codESCO = " & nCodEsco
            dtrEsco = OpenRecordset(strSQL)
            ' With no TABESCO row, strGestCADP keeps its initial "N", so the module counts as
            ' inactive.
            If dtrEsco.Rows.Count > 0 Then
                strGestCADP = NTSCStr(dtrEsco.Rows(0).Item("tb_gestcadp")).ToUpper
            End If

            ' Because of the ToUpper above, a stored lowercase "s" also counts as active.
            If strGestCADP = "S" Then
                FaepCADC_IsModuloCADC_Escomp_Attivo = True
            Else
                FaepCADC_IsModuloCADC_Escomp_Attivo = False
            End If

        Catch objException As Exception
            Dim st As StackTrace = New StackTrace(objException, True)
            strMsgError = strMsgError & "Modulo:" & Me.[GetType]().ToString() & " - Metodo:" & System.Reflection.MethodBase.GetCurrentMethod().Name & " - Linea:" & VB.Right(st.ToString(), 7).Replace(vbCrLf, "") & " - Error:" & objException.Message & vbCrLf
            FaepCADC_IsModuloCADC_Escomp_Attivo = False
        End Try
    End Function

#End Region

#Region "FEPA - Registrazioni di log"

    ''' <summary>
    ''' The "1=0" condition returns no rows but keeps the full LANBERIA_FEPA_RegLog column set.
    ''' Callers can therefore create rows with NewRow and pass them to FaepCADC_LogInsertRecord.
    ''' </summary>
    Public Sub FaepCADC_LogGetTable(ByVal strDitta As String, ByRef dttLog As DataTable)
        Dim strSQL As String = String.Empty

        Try
            strSQL = "SELECT * FROM LANBERIA_FEPA_RegLog WHERE codditt = " & CStrSQL(strDitta) & " AND 1=0"
            dttLog = OpenRecordset(strSQL)

        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts one log row built from a DataRow shaped like the table from FaepCADC_LogGetTable.
    ''' Errors go to GestErr and nothing is returned, so the caller gets no success flag.
    ''' </summary>
    Public Sub FaepCADC_LogInsertRecord(ByVal strDitta As String, ByVal dtrLog As DataRow)
        Dim strSQL As String

        Try
            ' lg_data passes through NTSCDate and CDataSQL. Every other column uses ToString, so a
            ' DBNull value becomes an empty quoted string.
            strSQL = "INSERT INTO LANBERIA_FEPA_RegLog (codditt, lg_data, lg_ora, lg_utente, lg_record, lg_operazione, lg_tipo, lg_descrizione) " &
                        "VALUES (" & CStrSQL(dtrLog("codditt").ToString()) & ", " & CDataSQL(NTSCDate(dtrLog("lg_data"))) & ", " & CStrSQL(dtrLog("lg_ora").ToString()) & ", " & CStrSQL(dtrLog("lg_utente").ToString()) & ", " & CStrSQL(dtrLog("lg_record").ToString()) & ", " & CStrSQL(dtrLog("lg_operazione").ToString()) & ", " & CStrSQL(dtrLog("lg_tipo").ToString()) & ", " & CStrSQL(dtrLog("lg_descrizione").ToString()) & ")"

            Call Execute(strSQL)

        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Sub

#End Region

#Region "Aggiorna Anagrafica FEpa Ext"

    ''' <summary>
    ''' Calls the stored procedure for one company and account only when it exists in the database.
    ''' If it is absent, the method returns True because there is nothing to run. On an exception,
    ''' GestErr is called and the function returns its default value, False.
    ''' </summary>
    Public Function EseguiAggiornaAnagrafica(ByRef codditt As String, ByRef an_conto As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dbProviderF As DbProviderFactory = Nothing
        Dim dbCmd As DbCommand = Nothing

        Try
            ' The procedure name is formatted into the query as a literal. A count of zero means
            ' the procedure is absent.
            strSQL = String.Format("SELECT COUNT(*) FROM [sys].[objects] WHERE [type_desc] = 'SQL_STORED_PROCEDURE' AND [name] = '{0}'", "SP_LANBERIA_FE_AnagraExt_AggiornaSingolo")
            Dim dtP As DataTable = OpenRecordset(strSQL)

            If dtP Is Nothing Or dtP.Rows.Count = 0 Or NTSCInt(dtP.Rows(0)(0)) = 0 Then
                EseguiAggiornaAnagrafica = True
                Exit Function
            End If

            strSQL = "SP_LANBERIA_FE_AnagraExt_AggiornaSingolo"

            dbProviderF = GetFactory()
            dbCmd = dbProviderF.CreateCommand()

            dbCmd.CommandType = CommandType.StoredProcedure
            dbCmd.CommandText = strSQL
            ' @codditt is declared as a string of size 12; the Int32 parameter is given size 0,
            ' since a fixed-size type needs none.
            dbCmd.Parameters.Add(CreateParam(dbProviderF, "@codditt", DbType.String, 12, codditt))
            dbCmd.Parameters.Add(CreateParam(dbProviderF, "@an_conto", DbType.Int32, 0, an_conto))

            ExecuteSP(dbCmd)

            EseguiAggiornaAnagrafica = True
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try

    End Function

#End Region

#Region "NSO - CLIENTE"


    ''' <summary>
    ''' Numbered states 1 to 4; no member shown in this class reads them.
    ''' </summary>
    Public Enum StatoNSO
        INSERITO = 1
        EVASO_PARZIALEMENTE = 2
        EVASO = 3
        CHIUSO_A_SALDO = 4
    End Enum

#Region "Fatture emesse da nostro sistema"

    ''' <summary>
    ''' Returns the distinct customer and invoice-holder accounts and the linked order keys for one
    ''' order, matched by id, buyer endpoint and issue date. The left outer join keeps an order with
    ''' no OrderMovord rows, and isnull turns its missing values into 0 or an empty string. Errors
    ''' are rethrown as NTSException.
    ''' </summary>
    Public Function NSO_GetImpegniClienti(ByVal codditt As String, ByVal or_id As String, ByVal issudate As Date, ByVal endpoint As String) As DataTable
        Dim strSql As String = ""
        Try
            strSql = "Select  distinct  " &
                      "  isnull(  or_conto_bus_cliente,0) as or_conto_bus_cliente," &
                      "isnull(or_conto_bus_Intestatario_fattura,0) or_conto_bus_Intestatario_fattura , " &
                      "  isnull([ot_tipork] ,'') ot_tipork    ,isnull([ot_anno] ,0)   ot_anno  ,isnull([ot_serie],'')  ot_serie    ,isnull ([ot_numord],0) ot_numord" &
                      " From LANBERIA_NSO_Order  o" &
                      " left outer Join [LANBERIA_NSO_OrderMovord] om " &
                      " On o.codditt=om.codditt " &
                      " And o.or_id_sbd=om.ot_id_sbd " &
                      " And o.or_id_nso=om.ot_id_nso " &
                      " where o.codditt =" & CStrSQL(codditt) &
                      "   And o.or_id = " & CStrSQL(or_id) &
                      "   And o.or_buyer_customer_party_endpoint_id =" & CStrSQL(endpoint) &
                      "   And o.or_issue_date =" & CDataSQL(issudate)
            Return Me.OpenRecordset(strSql)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me))
        End Try
    End Function
#End Region

#End Region

#Region "Modulo di ritorno"

    ''' <summary>
    ''' Reads the REGPROP formula properties for a report level from the BACKEND database. Rows
    ''' match either the given document type or a single space, which are the generic rows. The
    ''' empty Valore column is added for the caller to fill.
    ''' </summary>
    Public Function HHLeggiFormulereport(ByRef tipork As String, ByRef nomerp_liv1 As String) As DataTable
        Dim strSQL As String = ""
        Try

            strSQL = "select *,'' as Valore from REGPROP where rp_liv1 =" & CStrSQL(nomerp_liv1) &
                " and rp_liv2 like 'reports%' and rp_nomprop like 'formula%' and (rp_idtdoc =" & CStrSQL(tipork) & " or rp_idtdoc=' ') "
            Return Me.OpenRecordset(strSQL, DBTIPO.BACKEND, Nothing)
        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me))
        End Try
    End Function

    ''' <summary>
    ''' Sets ie_idproces to null on every invoice linked to the given process, which detaches them
    ''' from it. The integer is passed through CStrSQL, so it is compared as quoted text.
    ''' </summary>
    Public Function AggiornaFaepworkFlow(ByVal nie_idproces As Integer) As Boolean
        Dim strSQL As String

        Try
            strSQL = "UPDATE LANBERIA_FEPA_Fatture SET  " +
                         "[ie_idproces] = null  " +
                         " WHERE ie_idproces = " & CStrSQL(nie_idproces)

            Call Execute(strSQL)
            AggiornaFaepworkFlow = True

        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Returns the process id of the task, or 0 when the task has no row. On an exception, GestErr
    ''' is called and the function returns its default value, 0.
    ''' </summary>
    Public Function GetworkFlowProcesByTask(ByVal ita_idtask As Integer) As Integer
        Dim strSQL As String
        Dim dttTask As DataTable = Nothing

        Try
            strSQL = "select  ita_idiproces From wfitask " _
                 & " WHERE ita_idtask = " & CStrSQL(ita_idtask)
            dttTask = OpenRecordset(strSQL)
            If dttTask IsNot Nothing AndAlso dttTask.Rows.Count > 0 Then
                GetworkFlowProcesByTask = NTSCInt(dttTask.Rows(0)("ita_idiproces"))
                Exit Function
            End If
            Return 0
        Catch ex As Exception
            Call GestErr(ex, Me)
        End Try
    End Function

#End Region

#Region "Importa Allegato su tabella LANBERIA_FE_Allegati"
    ''' <summary>
    ''' Reads the whole file into stream. The array's upper bound is Length - 1, which gives exactly
    ''' Length bytes; an empty file gives a zero-length array. On failure, msgErrore holds the full
    ''' exception text and the function returns its default value, False.
    ''' </summary>
    Public Function GetStreamFile(ByVal pathFile As String, ByRef stream As Byte(), ByRef msgErrore As String) As Boolean
        Dim file As FileStream = Nothing
        Try
            file = New FileStream(pathFile, FileMode.Open, FileAccess.Read, FileShare.Read)
            stream = New Byte(NTSCInt(file.Length - 1)) {}
            file.Read(stream, 0, NTSCInt(file.Length))
            file.Close()
            file.Dispose()
            Return True
        Catch ex As Exception
            msgErrore = ex.ToString()
        End Try
    End Function


    ''' <summary>
    ''' Replaces the attachments flagged DaPrimaNota = 'S' for one business id. It deletes them,
    ''' continues numbering after the highest ID_Allegati left for that id, and stores each file as
    ''' VarBinary. For example, if a remaining maximum of 3 is followed by two files, the new rows
    ''' get 4 and 5. It returns False at the first file that cannot be read.
    ''' </summary>
    Public Function PopolaTabellaAllegatiAutofatture(ByVal idBusiness As Integer, ByVal listaAllegati As List(Of Lanveren.BusinessObject.Utilities.Utility.Documento), ByRef strErrore As String) As Boolean
        Dim strSql As String
        Dim imageData As Byte() = Nothing
        Dim id_all As Integer = 0
        Dim dBaseAlle As DbConnection = Nothing    '   connessione al DB
        Dim dttW As DataTable = Nothing
        Try
            'Recupero Connessione DB Azienda
            dBaseAlle = ApriDB()
            'cancello gli allegati gia' inseriti della Primanota Autofatture

            strSql = "DELETE LANBERIA_FE_Allegati WHERE  DaPrimaNota='S' and Id_DatiGenerali =" & idBusiness
            ' The delete runs on dBaseAlle, the connection opened just above, which is the same
            ' connection the inserts use below.
            Call Execute(strSql, , dBaseAlle)

            strSql = "select isnull(max(ID_Allegati),0) as maxIdAll from  LANBERIA_FE_Allegati WHERE  Id_DatiGenerali =" & idBusiness
            dttW = OpenRecordset(strSql)
            ' When the query returns no row or a maximum of 0, id_all stays at 0, so the first
            ' attachment gets 1.
            If dttW.Rows.Count > 0 AndAlso NTSCInt(dttW.Rows(0)("maxIdAll")) > 0 Then
                id_all = NTSCInt(dttW.Rows(0)("maxIdAll"))
            End If
            If listaAllegati IsNot Nothing Then
                For Each allegato As Lanveren.BusinessObject.Utilities.Utility.Documento In listaAllegati
                    If Not GetStreamFile(allegato.PathFile, imageData, strErrore) Then
                        Return False
                    End If
                    id_all += 1
                    strSql = "INSERT INTO LANBERIA_FE_Allegati (ID_DatiGenerali, ID_Allegati,DaPrimaNota,[DittaBF] ,[CodiceCategoriaBF]      ,[IdCampoBF], NomeAttachment, FormatoAttachment, [Attachment]) "
                    strSql += "VALUES (" & idBusiness & "," & id_all & ",'S'," & CStrSQL(allegato.CodDitta) & "," & allegato.idCategoria & "," & allegato.idDocumento & "," & CStrSQL(System.IO.Path.GetFileName(allegato.PathFile)) & "," & CStrSQL(System.IO.Path.GetExtension(allegato.PathFile)) & ",@ImageData)"
                    ' Under Option Strict Off, the DbConnection is converted at run time. ApriDB
                    ' must therefore return a SqlConnection here, and the command also joins the
                    ' traDb transaction.
                    Dim cmd As New SqlClient.SqlCommand(strSql, dBaseAlle, traDb)
                    ' The file bytes travel as a parameter rather than inside the SQL text. The
                    ' other values are concatenated into the statement.
                    cmd.Parameters.Add("@ImageData", SqlDbType.VarBinary).Value = imageData
                    cmd.ExecuteNonQuery()
                    cmd.Dispose()
                Next
            End If
            Return True
        Catch ex As Exception
            strErrore = ex.ToString()
        End Try
    End Function

#End Region

#Region "GetPrimaNotaDaDocumento"

    ''' <summary>
    ''' Looks up the registration number and date recorded on a document header in testmag. If no
    ''' row matches, the ByRef outputs keep their incoming values and the method still returns True,
    ''' so callers should check NumReg.
    ''' </summary>
    Public Function GetPrimaNotaDaDocumento(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByRef DataReg As Date, ByRef NumReg As Integer) As Boolean
        Dim dTable As DataTable

        Dim strSql As String = ""
        Try
            strSql = "select distinct isnull( tm_numregef,0) as tm_numregef, tm_datregef " _
                & " from testmag  " _
                & "  WHERE codditt = " & CStrSQL(codditt) & " AND tm_anno = " & anno & " AND tm_tipork = " & CStrSQL(tipork) & " AND tm_serie = " & CStrSQL(serie) & " AND tm_numdoc = " & numero _
                & " And  tm_datregef is not null and isnull( tm_numregef,0)>0 "
            dTable = OpenRecordset(strSql)
            If dTable.Rows.Count > 0 Then
                NumReg = NTSCInt(dTable.Rows(0)("tm_numregef"))
                DataReg = NTSCDate(dTable.Rows(0)("tm_datregef"))
            End If

            Return True
        Catch ex As Exception
            Call GestErr(ex, Me)
            Return False
        End Try

    End Function

#End Region

End Class

#Region "CA"
''' <summary>
''' One analytic distribution line: an account, order and centre, each with its description, and a
''' family code. Perc is the line's share of the CG movement amount.
''' </summary>
Public Class RigaCA
    Public ContoCA As Integer   ' c\a
    Public DescrContoCA As String
    Public Commessa As Integer  ' cod. commessa
    Public DescrCommessa As String
    Public CodCena As Integer   ' cod. centro
    Public DescrCena As String
    Public CodFamiglia As String = " " ' #5818
    Public DescrFamiglia As String
    Public Perc As Decimal  ' percentuale calcolata dell'importo \ movimento conto cg
    Public RichiestaDate As String 'R=richiesta-D=data
End Class
''' <summary>
''' Pairs two analytic lines. Both stay Nothing until a caller assigns them.
''' </summary>
Public Class RigaCADC
    Public Riga1 As RigaCADCx
    Public Riga2 As RigaCADCx

    Public Sub New()
        Riga1 = Nothing
        Riga2 = Nothing
    End Sub
End Class

''' <summary>
''' One analytic line, with its causal, dimensions, amount, quantity, and references to the
''' requirement flags of its causal and of its account.
''' </summary>
Public Class RigaCADCx
    Implements ICloneable

    Public FlgDarAve As String
    Public CodCauCA As Integer   ' cod. causale ca
    Public DescrCauCA As String
    Public ContoCA As Integer   ' c\a
    Public DescrContoCA As String
    Public CodCena As Integer   ' cod. centro
    Public DescrCena As String
    Public CodCommessa As Integer  ' cod. commessa
    Public DescrCommessa As String
    ''' <summary>
    ''' CodFamiglia and CodArt start as a single space rather than Nothing, so string operations on
    ''' an unassigned line do not meet a null.
    ''' </summary>
    Public CodFamiglia As String = " " ' #5818
    Public DescrFamiglia As String
    Public CodDivi As Integer
    Public DescrDivi As String
    Public CodStab As Integer
    Public DescrStab As String
    Public CodArt As String = " " ' #5818
    Public DescrArt As String
    Public CodCli As Integer
    Public DescrCli As String
    Public ContoCG As Integer
    Public DescrContoCG As String
    Public RichDimByCau As RichDimCauCADC
    Public RichDimByConto As RichDimContoCADC
    Public Importo As Decimal  ' c\a
    Public Qta As Decimal  ' c\a
    Public Perc As Decimal  ' percentuale calcolata dell'importo \ movimento conto cg
    Public RichiestaDate As String ' R=richiesta-D=data

    ''' <summary>
    ''' MemberwiseClone copies the fields shallowly. The clone and the original share the same
    ''' RichDimByCau and RichDimByConto objects, so a change inside either is seen by both, while
    ''' the value fields are independent.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me.MemberwiseClone
    End Function
End Class


''' <summary>
''' One string flag per dimension, held for an account. Nothing in this class sets or checks the
''' values.
''' </summary>
Public Class RichDimContoCADC
    Public Centro As String
    Public Commessa As String
    Public Famiglia As String
    Public Divisione As String
    Public Stabilimento As String
    Public Articolo As String
    Public Cliente As String
End Class

''' <summary>
''' The same per-dimension flags held for a causal, with two extra flags for quantity and amount.
''' </summary>
Public Class RichDimCauCADC
    Public Centro As String
    Public Commessa As String
    Public Famiglia As String
    Public Divisione As String
    Public Stabilimento As String
    Public Articolo As String
    Public Cliente As String
    Public Qta As String
    Public Importo As String
End Class
#End Region

' Helper routines for the electronic invoice console: matching a string to a fiscal regime enum
' value, downloading invoice attachments and saving them to a table, reading the maximum series
' length, joining two DataTables on one key column and then filtering by state, and handing
' digital signature and invoice viewing to ObjBusf. Grid data is built by
' JoinTwoDataTablesOnOneColumn, and the per-row actions read fields such as hh_tipork,
' hh_Id_BusinessFile and xx_stato from rows of that kind. The methods share strDittaCorrente,
' oCldCofe, ocldBase and ObjBusf. Most failures go either to GestErr or into a ByRef error string,
' and many functions then return their default value.
Imports System.Data.Common
Imports System.IO
Imports FattElettrScambio
Imports SytaVan.CLN__STD

Partial Public Class CLEQQCOFE
    Inherits CLE__BASE


    ' ObjBusf: one copy kept, the property in CLEQQCOFE.vb that creates the object on first use.

    Public Overridable Function ConvertStringToFormatoRegimeFiscaleType(s As String, ByRef o As FattElettrScambio.RegimeFiscaleType) As Boolean
        ' Compares the name of each enum member with s, exactly and with case. On a match, o
        ' receives that member and the result is True. Otherwise o keeps its old value and the
        ' result is False.
        Try
            For i As Integer = 0 To [Enum].GetValues(GetType(FattElettrScambio.RegimeFiscaleType)).Length - 1
                If [Enum].GetValues(GetType(FattElettrScambio.RegimeFiscaleType)).Cast(Of FattElettrScambio.RegimeFiscaleType)().ToList()(i).ToString() = s Then
                    o = [Enum].GetValues(GetType(FattElettrScambio.RegimeFiscaleType)).Cast(Of FattElettrScambio.RegimeFiscaleType)().ToList()(i)
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The work is done by ObjBusf. If it throws, strErrori receives the full exception text and
    ''' the function returns its default, False.
    ''' </summary>
    Public Overridable Function DownloadAllegati(dittaBus As String, tipork As String, anno As Integer, serie As String, numdoc As Integer, pathCopiaFile As String, ByRef listaFileGenerati As List(Of String), ByRef strErrori As String) As Boolean
        Try
            If Not ObjBusf.FattElettr_DownloadDocumentiArchiviati(dittaBus, tipork, anno, serie, numdoc, pathCopiaFile, listaFileGenerati, strErrori) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            strErrori = ex.ToString()
        End Try
    End Function

    ''' <summary>
    ''' Passes back whatever oCldCofe returns through the ByRef version strings. After an exception
    ''' goes to GestErr, the result stays False.
    ''' </summary>
    Public Overridable Function GetDbVer(ByRef sDbVer As String, ByRef sDbProg As String) As Boolean
        Try
            GetDbVer = oCldCofe.GetDbVer(sDbVer, sDbProg)
        Catch loErr As Exception
            GestErr(loErr, Me, "")
        End Try
    End Function


    ''' <summary>
    ''' Asks oCldCofe about the current company (strDittaCorrente). Any exception leaves the result
    ''' at False.
    ''' </summary>
    Public Overridable Function IsExistProt2() As Boolean
        Try
            IsExistProt2 = oCldCofe.IsExistProt2(strDittaCorrente)
        Catch loErr As Exception
            GestErr(loErr, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' True when the row is Nothing, when the field is DBNull, or when its text is blank after
    ''' Trim. For example "  " gives True and "A" gives False. If the column is missing, the
    ''' exception goes to GestErr and the result is False.
    ''' </summary>
    Public Overridable Function IsStringaNulla(dr As DataRow, nomeCampo As String) As Boolean
        Try
            If dr IsNot Nothing Then
                If Not dr.IsNull(nomeCampo) AndAlso NTSCStr(dr(nomeCampo)).Trim() <> "" Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return True
            End If
        Catch loErr As Exception
            GestErr(loErr, Me, "")
        End Try
    End Function

    Public Overridable Function PopolaAllegati(drRow As DataRow, ByRef strErrore As String) As Boolean
        Dim listaAllegati As New List(Of String)
        Dim bObjBusfInit As Boolean = False
        Try
            ' bObjBusfInit comes back ByRef from oCldCofe. If it stays False, there is nothing to
            ' download and the method succeeds without touching attachments.
            If Not oCldCofe.AggiuntaAllegatiAFatturaElettronica(NTSCStr(drRow("codditt")), NTSCStr(drRow("hh_tipork")), NTSCInt(drRow("hh_anno")), NTSCStr(drRow("hh_serie")), NTSCInt(drRow("hh_numdoc")), bModuloCOGEAttivo, bObjBusfInit) Then
                Return False
            End If
            If Not bObjBusfInit Then
                Return True
            End If

            ' Downloads the archived files into oApp.AscDir and collects their full paths in
            ' listaAllegati, which the Finally block deletes afterwards.
            If Not DownloadAllegati(NTSCStr(drRow("codditt")), NTSCStr(drRow("hh_tipork")), NTSCInt(drRow("hh_anno")), NTSCStr(drRow("hh_serie")), NTSCInt(drRow("hh_numdoc")), oApp.AscDir, listaAllegati, strErrore) Then
                Return False
            End If
            ' Applies only when the customer requires attachments. In that case an empty or
            ' missing list is an error, and the message is returned through strErrore.
            If bPresenzaAllegatiObbligatoria And (listaAllegati Is Nothing OrElse listaAllegati.Count = 0) Then
                strErrore = "Il cliente necessita della presenza di allegati in fattura elettronica" & vbNewLine & "Non ci sono allegati disponibili"
                Return False
            End If
            ' Loads the downloaded files into the attachment table, keyed by the invoice's
            ' hh_Id_DatiGenerali.
            If Not oCldCofe.PopolaTabellaAllegati(NTSCInt(drRow("hh_Id_DatiGenerali")), listaAllegati, strErrore) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            strErrore = ex.ToString()
        Finally

            ' Runs on every exit, after the files have been stored or the call has failed, and
            ' removes the temporary copies. Errors while deleting are swallowed so they cannot
            ' replace the result already decided.
            Try
                For Each file As String In listaAllegati
                    CancellaFile(file)
                Next
            Catch ex As Exception

            End Try

        End Try
    End Function

    ''' <summary>
    ''' The length comes from TabInsg.tb_seriemaxlen, but only when Release.Rel_Maior is 20 or more;
    ''' otherwise it stays 1. A length of 3 gives "   ", while SerieValASerie returns "zzz" for the
    ''' same setting.
    ''' </summary>
    Public Overridable Function SerieValDaSerie() As String
        Dim strSQL As String = ""
        Dim rsTabInsg As New DataTable
        Dim iSerieMaxLen As Integer = 1
        Try
            strSQL = ("SELECT TOP 1 Rel_Maior FROM Release")
            If NTSCInt(ocldBase.OpenRecordset(strSQL).Rows(0).Item("Rel_Maior")) >= 20 Then
                strSQL = ("SELECT TOP 1 tb_seriemaxlen FROM TabInsg")
                iSerieMaxLen = NTSCInt(ocldBase.OpenRecordset(strSQL).Rows(0).Item("tb_seriemaxlen"))
            End If
            Return New [String](" "c, iSerieMaxLen)
        Catch loErr As Exception
            GestErr(loErr, Me, "")
            ' Whatever the configured length, any error falls back to a single space.
            Return " "
        End Try
    End Function

    ''' <summary>
    ''' Same length rule as SerieValDaSerie, but the string is filled with 'z'. With length 1 the
    ''' result is "z".
    ''' </summary>
    Public Overridable Function SerieValASerie() As String
        Dim strSQL As String = ""
        Dim rsTabInsg As New DataTable
        Dim iSerieMaxLen As Integer = 1
        Try
            strSQL = ("SELECT TOP 1 Rel_Maior FROM Release")
            If NTSCInt(ocldBase.OpenRecordset(strSQL).Rows(0).Item("Rel_Maior")) >= 20 Then
                strSQL = ("SELECT TOP 1 tb_seriemaxlen FROM TabInsg")
                iSerieMaxLen = NTSCInt(ocldBase.OpenRecordset(strSQL).Rows(0).Item("tb_seriemaxlen"))
            End If
            Return New [String]("z"c, iSerieMaxLen)
        Catch loErr As Exception
            GestErr(loErr, Me, "")
            Return " "
        End Try
    End Function

    ''' <summary>
    ''' Returns the same length the two methods above use. If an exception reaches GestErr, the
    ''' function returns 0, the default for Integer.
    ''' </summary>
    Public Overridable Function SerieMaxLen() As Integer
        Dim strSQL As String = ""
        Dim rsTabInsg As New DataTable
        Dim iSerieMaxLen As Integer = 1
        Try
            strSQL = ("SELECT TOP 1 Rel_Maior FROM Release")
            rsTabInsg = ocldBase.OpenRecordset(strSQL)
            If NTSCInt(rsTabInsg.Rows(0).Item("Rel_Maior")) >= 20 Then
                strSQL = ("SELECT TOP 1 tb_seriemaxlen FROM TabInsg")
                rsTabInsg = ocldBase.OpenRecordset(strSQL)
                iSerieMaxLen = NTSCInt(rsTabInsg.Rows(0).Item("tb_seriemaxlen"))
            End If
            rsTabInsg.Clear()
            Return iSerieMaxLen
        Catch loErr As Exception
            GestErr(loErr, Me, "")
        End Try
    End Function

    Public Overridable Function JoinTwoDataTablesOnOneColumn(dtLeft As DataTable, dtRight As DataTable, colLeft As String, colRight As String, joinType As EnumJoinType, codFiltroStato As String, statoDocEasy As String, statoPec As String, ByRef dtJoined As DataTable) As Boolean


        Dim dtProv As New DataTable
        Try
            GetStatiInvioProvider(EnumProviderInvio.Tutti, dtProv)

            If dtLeft Is Nothing Or dtRight Is Nothing Then
                ThrowRemoteEvent(New NTSEventArgs("", "Uno dei 2 datatable su cui fare la join è vuoto"))
                Return False
            End If

            ' Typed defaults are set on the caller's right-hand table so that blank rows made by
            ' NewRow carry values instead of DBNull. Those blank rows are what a LEFT join uses
            ' for unmatched left rows, through GetValuesDatarow. xx_stato defaults to
            ' STATO_IMPORTATO_COD. Any column type not in this list stops the join.
            For Each tempColumn As DataColumn In dtRight.Columns
                If tempColumn.ColumnName = "xx_stato" Then
                    tempColumn.DefaultValue = STATO_IMPORTATO_COD
                Else

                    If tempColumn.DataType Is GetType(String) Then
                        tempColumn.DefaultValue = ""
                    ElseIf tempColumn.DataType Is GetType(Int32) Then
                        tempColumn.DefaultValue = 0
                    ElseIf tempColumn.DataType Is GetType(Int64) Then
                        tempColumn.DefaultValue = 0
                    ElseIf tempColumn.DataType Is GetType(Boolean) Then
                        tempColumn.DefaultValue = False
                    ElseIf tempColumn.DataType Is GetType(DateTime) Then
                        tempColumn.DefaultValue = New DateTime(1900, 1, 1)
                    ElseIf tempColumn.DataType Is GetType(Decimal) Then
                        tempColumn.DefaultValue = 0.0
                    Else
                        ThrowRemoteEvent(New NTSEventArgs("", "Nel datatable di destra c'è una colonna con un tipo non censito: " & tempColumn.DataType.ToString()))
                        Return False
                    End If
                End If

            Next
            ' Renames the right-hand key so it survives even when the left table has a column with
            ' the same name. Every return after this point first restores the original name.
            Dim newColRight As String = colRight & "_2"

            If dtRight.Columns.Contains(colRight) Then
                dtRight.Columns(colRight).ColumnName = newColRight
            End If
            ' A joined row is the left ItemArray followed by the values of the right columns that
            ' the left table lacks. Those right columns must therefore follow the left ones, in the
            ' same order, for Rows.Add to line up.
            Dim dtJoinedTemp As DataTable = dtLeft.Clone()

            ' Copies the name, type, expression and mapping of each right-hand column whose name
            ' is not already in the left clone. For example, left A,B and right B,C,key_2 give
            ' joined columns A,B,C,key_2.
            Dim newColumns As IEnumerable(Of DataColumn) = dtRight.Columns.OfType(Of DataColumn)() _
               .Select(Function(dc) New DataColumn(dc.ColumnName, dc.DataType, dc.Expression, dc.ColumnMapping)).
               Where(Function(dc) Not dtJoinedTemp.Columns.Contains(dc.ColumnName)).AsEnumerable.Select(Function(dc) dc)
            dtJoinedTemp.Columns.AddRange(newColumns.ToArray())

            ' After the rename, the right-hand key can only exist under newColRight. The second
            ' test therefore fails only when colRight was absent from the start.
            If Not (dtLeft.Columns.Contains(colLeft)) Or (Not dtRight.Columns.Contains(colRight) And Not dtRight.Columns.Contains(newColRight)) Then
                ThrowRemoteEvent(New NTSEventArgs("", "Uno dei 2 datatable non possiede i campi dichiarati chiave"))
                If dtRight.Columns.Contains(newColRight) Then dtRight.Columns(newColRight).ColumnName = colRight
                Return False
            End If

            Dim queryJoinResults As IEnumerable(Of Object()) = Nothing
            ' INNER keeps only pairs whose key values are equal. For each pair, it drops
            ' right-hand values whose column name the left table already has, which matches the
            ' columns added above.
            Select Case joinType
                Case EnumJoinType.INNER

                    'Select sia colonne right e sia left
                    queryJoinResults = (From rowLeft In dtLeft
                                        Join rowRight In dtRight
                                          On rowLeft.Item(colLeft) Equals rowRight.Item(newColRight)
                                          Select rowLeft.ItemArray.Concat(rowRight.ItemArray.Where(Function(v As Object, i As Integer) Not dtLeft.Columns.Contains(dtRight.Columns(i).ColumnName))).ToArray())

                ' LEFT keeps every left row. An unmatched row gets Nothing from DefaultIfEmpty,
                ' and GetValuesDatarow swaps that for the right table's default values.
                Case EnumJoinType.LEFT

                    'GroupJoin tra left (tutte) e right (solo corrispondenze con left)
                    queryJoinResults = (From rowLeft In dtLeft
                                        Group Join subRight In dtRight
                                            On rowLeft.Item(colLeft) Equals subRight.Item(newColRight)
                                            Into Group
                                        From e In Group.DefaultIfEmpty()
                                        Select rowLeft.ItemArray.Concat(GetValuesDatarow(e, dtRight).Where(Function(v As Object, i As Integer) Not dtLeft.Columns.Contains(dtRight.Columns(i).ColumnName))).ToArray())

                ' Any other join type restores the key name and reports failure without raising an
                ' event.
                Case Else
                    If dtRight.Columns.Contains(newColRight) Then dtRight.Columns(newColRight).ColumnName = colRight
                    Return False
            End Select

            ' A non-zero right key marks a real match, since unmatched LEFT rows get a default of
            ' 0. For example, key_2 = 15 copies xx_note_bf into hh_note_descr. Both columns must
            ' exist in the joined table.
            For Each result As Object() In queryJoinResults
                dtJoinedTemp.Rows.Add(result)
                If NTSCInt(dtJoinedTemp.Rows(dtJoinedTemp.Rows.Count - 1)(newColRight)) <> 0 Then
                    dtJoinedTemp.Rows(dtJoinedTemp.Rows.Count - 1).Item("hh_note_descr") = dtJoinedTemp.Rows(dtJoinedTemp.Rows.Count - 1).Item("xx_note_bf")
                End If
            Next

            'Salvo in dtJoined, solo le tuple cha hanno un valore di f_stato uguale almomento del cliccatura
            If codFiltroStato <> STATO_TUTTI_COD Then
                ' STATO_TUTTI_COD turns this filter off. CopyToDataTable throws on an empty
                ' sequence, so when nothing matches, Clone is used to keep the schema with no
                ' rows.
                Dim newRows = From rowMov In dtJoinedTemp Where rowMov.Item("xx_stato") = codFiltroStato
                If newRows.Any() Then
                    dtJoinedTemp = newRows.CopyToDataTable()
                Else
                    dtJoinedTemp = dtJoinedTemp.Clone()
                End If
            End If

            ' An empty statoDocEasy skips the t_docs filter. The filters run one after another, so
            ' the result must satisfy every one that is set.
            If statoDocEasy <> "" Then

                Dim newRows = From rowMov In dtJoinedTemp Where NTSCStr(rowMov("t_docs")) = statoDocEasy
                If newRows.Any() Then
                    dtJoinedTemp = newRows.CopyToDataTable()
                Else
                    dtJoinedTemp = dtJoinedTemp.Clone()
                End If
            End If

            ' An empty statoPec skips the t_ricevutaconsegna filter. When it is set, the same
            ' pattern of an empty copy with the same schema applies.
            If statoPec <> "" Then
                Dim newRows = From rowMov In dtJoinedTemp Where NTSCStr(rowMov("t_ricevutaconsegna")) = statoPec
                If newRows.Any() Then
                    dtJoinedTemp = newRows.CopyToDataTable()
                Else
                    dtJoinedTemp = dtJoinedTemp.Clone()
                End If
            End If

            ' Restores the caller's key column name and removes the helper key from the result.
            ' dtJoined is assigned only here, so on any failure it keeps its previous value.
            dtRight.Columns(newColRight).ColumnName = colRight
            dtJoinedTemp.Columns.Remove(newColRight)
            dtJoined = dtJoinedTemp
            Return True

        Catch loErr As Exception
            ' After GestErr, the result is the default False and dtRight may still carry the
            ' renamed key.
            GestErr(loErr, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' NewRow is never added to dtRight. It only supplies an ItemArray that holds the column
    ''' defaults set in JoinTwoDataTablesOnOneColumn.
    ''' </summary>
    Public Overridable Function GetValuesDatarow(subRight As DataRow, dtRight As DataTable) As Object()
        If subRight Is Nothing Then
            Return dtRight.NewRow().ItemArray
        Else
            Return subRight.ItemArray
        End If
    End Function

    ''' <summary>
    ''' ObjBusf fills the four ByRef fields for the current company. An exception goes to GestErr
    ''' and leaves the result False.
    ''' </summary>
    Public Overridable Function GetValoriSchedaFirmaByDigitalSign(ByRef strProprietario As String, ByRef strCodiceFiscale As String, ByRef strNazionalita As String, ByRef strOrganizzazione As String) As Boolean
        Try
            If Not ObjBusf.GetValoriSchedaFirmaByDigitalSign(strDittaCorrente, strProprietario, strCodiceFiscale, strNazionalita, strOrganizzazione) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Checks the password against the current company's digital signature through ObjBusf. On an
    ''' exception the result is False.
    ''' </summary>
    Public Overridable Function LoginFirmaDigitale(pwd As String) As Boolean

        Try
            If Not ObjBusf.LoginFirmaDigitale(strDittaCorrente, pwd) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Shorthand for the overload below with newLayout set to False.
    ''' </summary>
    Public Overridable Sub VisualizzaFatturaConXslt(drRow As DataRow)
        VisualizzaFatturaConXslt(drRow, False)
    End Sub

    Public Overridable Sub VisualizzaFatturaConXslt(drRow As DataRow, newLayout As Boolean)
        Dim strPathFile As String = ""
        Try
            ' Case-insensitive test. A row still in the imported state has no generated invoice
            ' yet, so it has nothing to show.
            If NTSCStr(drRow("xx_stato")).ToUpper() = STATO_IMPORTATO_COD.ToUpper() Then
                ThrowRemoteEvent(New NTSEventArgs("", "La fattura elettronica non è ancora stata generata"))
                Return
            End If
            If NTSCInt(drRow("hh_Id_BusinessFile")) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", "ID BusinessFile della fattura non trovato"))
                Return
            End If
            ' ObjBusf writes the rendered file and returns its path through strPathFile. A False
            ' result ends the method without a message of its own.
            If Not ObjBusf.FattElettr_Console_VisualizzaConXslt(strDittaCorrente, NTSCInt(drRow("hh_Id_BusinessFile")), strPathFile, newLayout) Then
                Return
            End If
            If Not IO.File.Exists(strPathFile) Then
                ThrowRemoteEvent(New NTSEventArgs("", "Generazione file stampa fattura elettronica non riuscito"))
                Return
            End If
            ' In the IsSbc case, the path is handed to the client through a remote event so the
            ' client opens the file. Otherwise the file is opened locally with the shell's
            ' associated application.
            If IsSbc() Then
                ThrowRemoteEvent(New NTSEventArgs(EVENTO_APERTURA_FILE_SBC, strPathFile))
            Else
                System.Diagnostics.Process.Start(strPathFile)
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same two row checks as VisualizzaFatturaConXslt, then passes the viewer a list that
    ''' holds this single BusinessFile ID.
    ''' </summary>
    Public Overridable Sub VisualizzaFatturaConVisualizzatore(drRow As DataRow)
        Dim listaId As New List(Of Integer)
        Try
            If NTSCStr(drRow("xx_stato")).ToUpper() = STATO_IMPORTATO_COD.ToUpper() Then
                ThrowRemoteEvent(New NTSEventArgs("", "La fattura elettronica non è ancora stata generata"))
                Return
            End If
            If NTSCInt(drRow("hh_Id_BusinessFile")) = 0 Then
                ThrowRemoteEvent(New NTSEventArgs("", "ID BusinessFile della fattura non trovato"))
                Return
            End If

            listaId.Add(NTSCInt(drRow("hh_Id_BusinessFile")))
            ObjBusf.FattElettr_Console_Visualizzatore(strDittaCorrente, listaId)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Shorthand for the four-argument overload, with two empty strings and True.
    ''' </summary>
    Public Overridable Function AggiuntaManualeDocumento(strPathFattura As String) As Boolean
        Return AggiuntaManualeDocumento(strPathFattura, "", "", True)
    End Function


End Class

Imports System.Data.Common

''' <summary>
''' Data class of CLEQQMRFP (loaded by name as BDQQMRFP): the posting templates of received invoices
''' (LANBERIA_FEPA_ModelliRegistrazione) and their grids of counter-accounts, suppliers and VAT lines,
''' keyed by company, template code and row number. Values go to the database as parameters.
''' </summary>
Public Class CLDQQMRFP
    Inherits CLD__BASE

#Region " Lettura "

    ''' <summary>
    ''' Loads every template of the company into ds under strTab and always returns True; an
    ''' exception from Query propagates to the caller. The LEFT JOIN keeps templates whose causale
    ''' is missing from tabcauc, with xx_causale empty. Any tb_tipodocumento other than F or N gives
    ''' an empty xx_tipork.
    ''' </summary>
    Public Overridable Function ApriModelli(ByVal strDitta As String, ByRef ds As DataSet, ByVal strTab As String) As Boolean
        Dim dtt As DataTable = Query("SELECT M.*, ISNULL(C.tb_descauc, '') AS xx_causale, " &
                                     "CASE M.tb_tipodocumento WHEN 'F' THEN 'Fattura' WHEN 'N' THEN 'Nota di credito' ELSE '' END AS xx_tipork " &
                                     "FROM LANBERIA_FEPA_ModelliRegistrazione M " &
                                     "LEFT JOIN tabcauc C ON C.codditt = M.codditt AND C.tb_codcauc = M.tb_causale " &
                                     "WHERE M.codditt = @p0 ORDER BY M.tb_codmodello", strDitta)
        ' Metti replaces any table already named strTab in ds, so calling this again reloads
        ' instead of adding a second copy.
        Metti(ds, dtt, strTab)
        Return True
    End Function

    ' The counter-accounts with the descriptions of their codes; with CA-DC the analytic account is
    ' read in the company's analytic chart of accounts (strPdcCADC).
    Public Overridable Function ApriContropartite(ByVal strDitta As String, ByRef ds As DataSet, ByVal strTab As String, ByVal nCodModello As Integer,
                                                  ByVal strModuloCA As String, ByVal strPdcCADC As String) As Boolean
        ' Parameters are @p0 company, @p1 template, @p2 strModuloCA, @p3 strPdcCADC. When @p2 is
        ' 'CADC', the analytic account must also belong to chart @p3; any other module matches on
        ' company and account only. A Nothing module is sent as NULL, and NULL <> 'CADC' is not
        ' true in SQL, so the chart filter then applies as well.
        Dim dtt As DataTable = Query("SELECT C.*, ISNULL(A.an_descr1, '') AS xx_descontrop, ISNULL(A.an_accperidett, '') AS an_accperidett, ISNULL(A.an_flci, '') AS an_flci, " &
                                     "ISNULL(E.tb_descena, '') AS xx_descena, ISNULL(F.tb_descfam, '') AS xx_descfam, ISNULL(K.ac_descr1, '') AS xx_contoana, " &
                                     "ISNULL(O.co_descr1, '') AS xx_commessa, ISNULL(Q.tb_descaca, '') AS xx_cadesccaca, ISNULL(D.tb_desdivi, '') AS xx_cadescdivi, " &
                                     "ISNULL(S.tb_desstab, '') AS xx_cadescstab, ISNULL(R.ar_descr, '') AS xx_cadescart, ISNULL(L.an_descr1, '') AS xx_cadesccli " &
                                     "FROM LANBERIA_FEPA_MODELLI_CONTROP C " &
                                     "LEFT JOIN anagra A ON A.codditt = C.codditt AND A.an_conto = C.mc_codcontocontr " &
                                     "LEFT JOIN tabcena E ON E.codditt = C.codditt AND E.tb_codcena = C.mc_codcena " &
                                     "LEFT JOIN tabcfam F ON F.codditt = C.codditt AND F.tb_codcfam = C.mc_codcfam " &
                                     "LEFT JOIN anagca K ON K.codditt = C.codditt AND K.ac_conto = C.mc_contoana AND (@p2 <> 'CADC' OR K.ac_codpcca = @p3) " &
                                     "LEFT JOIN commess O ON O.codditt = C.codditt AND O.co_comme = C.mc_commessa " &
                                     "LEFT JOIN tabcaca Q ON Q.codditt = C.codditt AND Q.tb_codcaca = C.mc_cacodcaca " &
                                     "LEFT JOIN tabdivi D ON D.codditt = C.codditt AND D.tb_coddivi = C.mc_cacoddivi " &
                                     "LEFT JOIN tabstab S ON S.codditt = C.codditt AND S.tb_codstab = C.mc_cacodstab " &
                                     "LEFT JOIN artico R ON R.codditt = C.codditt AND R.ar_codart = C.mc_cacodart " &
                                     "LEFT JOIN anagra L ON L.codditt = C.codditt AND L.an_conto = C.mc_cacodcli " &
                                     "WHERE C.codditt = @p0 AND C.mc_codmodello = @p1 ORDER BY C.mc_riga", strDitta, nCodModello, strModuloCA, strPdcCADC)
        Metti(ds, dtt, strTab)
        Return True
    End Function

    Public Overridable Function ApriFornitori(ByVal strDitta As String, ByRef ds As DataSet, ByVal strTab As String, ByVal nCodModello As Integer) As Boolean
        ' Supplier rows in mf_riga order; an account missing from anagra still appears, with
        ' xx_conto empty.
        Dim dtt As DataTable = Query("SELECT F.*, ISNULL(A.an_descr1, '') AS xx_conto FROM LANBERIA_FEPA_ModelliFornitori F " &
                                     "LEFT JOIN anagra A ON A.codditt = F.codditt AND A.an_conto = F.mf_codconto " &
                                     "WHERE F.codditt = @p0 AND F.mf_codmodello = @p1 ORDER BY F.mf_riga", strDitta, nCodModello)
        Metti(ds, dtt, strTab)
        Return True
    End Function

    Public Overridable Function ApriIva(ByVal strDitta As String, ByRef ds As DataSet, ByVal strTab As String, ByVal nCodModello As Integer) As Boolean
        ' The nature join has no company condition, because LANBERIA_FE_Map_D_Natura is matched on
        ' Natura alone.
        Dim dtt As DataTable = Query("SELECT I.*, ISNULL(T.tb_desciva, '') AS xx_desciva, ISNULL(N.Descrizione, '') AS xx_natura FROM LANBERIA_FEPA_MODELLI_IVA I " &
                                     "LEFT JOIN tabciva T ON T.codditt = I.codditt AND T.tb_codciva = I.mi_codiva " &
                                     "LEFT JOIN LANBERIA_FE_Map_D_Natura N ON N.Natura = I.mi_natura " &
                                     "WHERE I.codditt = @p0 AND I.mi_codmodello = @p1 ORDER BY I.mi_riga", strDitta, nCodModello)
        Metti(ds, dtt, strTab)
        Return True
    End Function

    ' The description of a document type of the template (F invoice, N credit note); True when known.
    Public Overridable Function GetTipodocumento(ByVal strDitta As String, ByVal strTipo As String, ByRef dtt As DataTable) As Boolean
        ' dtt is always replaced by a new two-column table, even when no row is added.
        dtt = New DataTable
        dtt.Columns.Add("codice", GetType(String))
        dtt.Columns.Add("descrizione", GetType(String))
        ' The type is trimmed and upper-cased before matching. For example, " n " gives one row
        ' N/Nota di credito and True, while "X" leaves the table empty and returns False.
        Select Case CLN__STD.NTSCStr(strTipo).Trim.ToUpper
            Case "F" : dtt.Rows.Add("F", "Fattura")
            Case "N" : dtt.Rows.Add("N", "Nota di credito")
        End Select
        Return dtt.Rows.Count > 0
    End Function

    ' The e-invoice VAT nature code (LANBERIA_FE_Map_D_Natura) as codice/descrizione.
    Public Overridable Function GetNatura(ByVal strDitta As String, ByRef dtt As DataTable, ByVal strNatura As String) As Boolean
        ' The code is trimmed before it is sent. The result is False when LANBERIA_FE_Map_D_Natura
        ' has no such Natura.
        dtt = Query("SELECT Natura AS codice, Descrizione AS descrizione FROM LANBERIA_FE_Map_D_Natura WHERE Natura = @p0", CLN__STD.NTSCStr(strNatura).Trim)
        Return dtt.Rows.Count > 0
    End Function

    ' An account of the company's analytic chart of accounts (CA-DC).
    Public Overridable Function FaepCADC_GetAnagContoCaDc(ByVal strDitta As String, ByVal strPdcCADC As String, ByVal nConto As Integer, ByRef dtt As DataTable) As Boolean
        ' This returns True even when no row matches, so callers must look at dtt.Rows.Count to
        ' know whether the account exists.
        dtt = Query("SELECT * FROM anagca WHERE codditt = @p0 AND ac_codpcca = @p1 AND ac_conto = @p2", strDitta, strPdcCADC, nConto)
        Return True
    End Function

#End Region

#Region " Controlli "

    Public Overridable Function CheckPresenzaModello(ByVal strDitta As String, ByVal nCodModello As Integer) As Boolean
        ' True when the header row exists. The grids are not consulted.
        Return Query("SELECT tb_codmodello FROM LANBERIA_FEPA_ModelliRegistrazione WHERE codditt = @p0 AND tb_codmodello = @p1", strDitta, nCodModello).Rows.Count > 0
    End Function

    ' True when another template (for the same document type) already has the supplier as default in
    ' an overlapping validity period; nCodModello then gets that template's code.
    Public Overridable Function CheckFornitoreDefaultPresente(ByVal strDitta As String, ByVal nConto As Integer, ByRef nCodModello As Integer,
                                                              ByVal dtInizio As Date, ByVal dtFine As Date, ByVal strTipodocumento As String) As Boolean
        ' Two periods overlap when the existing start is not after the new end (@p4) and the
        ' existing end is not before the new start (@p3). For example, an existing period of days
        ' 1–180 and a new one of days 150–365 overlap, but days 181–365 would not. The template's
        ' own rows are excluded through @p2, and an empty type is sent as a single space.
        Dim dtt As DataTable = Query("SELECT F.mf_codmodello FROM LANBERIA_FEPA_ModelliFornitori F " &
                                     "INNER JOIN LANBERIA_FEPA_ModelliRegistrazione M ON M.codditt = F.codditt AND M.tb_codmodello = F.mf_codmodello " &
                                     "WHERE F.codditt = @p0 AND F.mf_codconto = @p1 AND F.mf_codmodello <> @p2 AND F.mf_default = 'S' " &
                                     "AND F.mf_dtinival <= @p4 AND F.mf_dtfinval >= @p3 AND M.tb_tipodocumento = @p5 ORDER BY F.mf_codmodello",
                                     strDitta, nConto, nCodModello, dtInizio, dtFine, If(strTipodocumento = "", " ", strTipodocumento))
        ' On False, nCodModello keeps the value it was passed.
        If dtt.Rows.Count = 0 Then Return False
        ' Because of the ORDER BY, the lowest conflicting template code is returned when several
        ' match.
        nCodModello = CLN__STD.NTSCInt(dtt.Rows(0)("mf_codmodello"))
        Return True
    End Function

    ' True when the counter-account is an ordinary account that keeps open items (an_partite 'S'): the
    ' automatic posting cannot open them.
    Public Overridable Function CheckContropartitaNonValida(ByVal strDitta As String, ByVal nConto As Integer) As Boolean
        ' Customer and supplier accounts (an_tipo C or F) are never reported. An account that does
        ' not exist in anagra also gives False.
        Return Query("SELECT an_conto FROM anagra WHERE codditt = @p0 AND an_conto = @p1 AND an_tipo NOT IN ('C', 'F') AND an_partite = 'S'", strDitta, nConto).Rows.Count > 0
    End Function

#End Region

#Region " Salvataggio "

    Public Overridable Function SalvaModello(ByVal dtt As DataTable, ByVal strTab As String) As Boolean
        ' A header is identified by company and template code alone.
        Return SalvaTabella(dtt, strTab, "codditt", "tb_codmodello")
    End Function

    Public Overridable Function SalvaContropartite(ByVal dtt As DataTable, ByVal strTab As String) As Boolean
        ' Grid rows are keyed by company, template and row number, so the same key list serves the
        ' three grids below.
        Return SalvaTabella(dtt, strTab, "codditt", "mc_codmodello", "mc_riga")
    End Function

    Public Overridable Function SalvaIva(ByVal dtt As DataTable, ByVal strTab As String) As Boolean
        Return SalvaTabella(dtt, strTab, "codditt", "mi_codmodello", "mi_riga")
    End Function

    Public Overridable Function SalvaFornitori(ByVal dtt As DataTable, ByVal strTab As String) As Boolean
        Return SalvaTabella(dtt, strTab, "codditt", "mf_codmodello", "mf_riga")
    End Function

    ' Removes the grids of a template (before the template itself is deleted).
    Public Overridable Function CancellaGriglie(ByVal strDitta As String, ByVal nCodModello As Integer, ByVal strTabForn As String,
                                                ByVal strTabIva As String, ByVal strTabContro As String) As Boolean
        ' Table names go into the SQL text, and only company and template go as parameters. The
        ' deletes run one by one, so an exception in one skips the ones after it.
        Esegui("DELETE FROM " & strTabForn & " WHERE codditt = @p0 AND mf_codmodello = @p1", strDitta, nCodModello)
        Esegui("DELETE FROM " & strTabIva & " WHERE codditt = @p0 AND mi_codmodello = @p1", strDitta, nCodModello)
        Esegui("DELETE FROM " & strTabContro & " WHERE codditt = @p0 AND mc_codmodello = @p1", strDitta, nCodModello)
        Return True
    End Function

    ' Copies the grids of template nOrigine to template nDestinazione (whose header the caller saves);
    ' when the header of nDestinazione is not there yet it is copied too. Copied suppliers are not
    ' default: a supplier is default on one template only.
    Public Overridable Function DuplicaModello(ByVal strDitta As String, ByVal nOrigine As Integer, ByVal strTabModelli As String, ByVal strTabForn As String,
                                              ByVal strTabIva As String, ByVal strTabContro As String, ByVal nDestinazione As Integer) As Boolean
        ' Returns False without copying anything; for example, source 5 and destination 5 is
        ' refused.
        If nDestinazione <= 0 OrElse nDestinazione = nOrigine Then Return False
        ' When the caller has already saved the destination header, only the grids are copied.
        ' Otherwise the header is cloned with tb_regauto N and the current user and time.
        If Not CheckPresenzaModello(strDitta, nDestinazione) Then
            Copia(strTabModelli, "tb_codmodello", strDitta, nOrigine, nDestinazione, New Dictionary(Of String, Object) From {
                  {"tb_regauto", "N"}, {"tb_operat", oApp.User.Nome}, {"tb_ultagg", Now}})
        End If
        ' The fixed-value keys are lower-case because Copia looks them up with the column name
        ' lowered. Copied rows are added to any grid rows the destination already has.
        Copia(strTabForn, "mf_codmodello", strDitta, nOrigine, nDestinazione, New Dictionary(Of String, Object) From {{"mf_default", "N"}})
        Copia(strTabIva, "mi_codmodello", strDitta, nOrigine, nDestinazione, Nothing)
        Copia(strTabContro, "mc_codmodello", strDitta, nOrigine, nDestinazione, Nothing)
        Return True
    End Function

#End Region

#Region " Accesso al database "

    ' Rows of a query whose values are the parameters @p0, @p1...
    Protected Overridable Function Query(ByVal strSQL As String, ByVal ParamArray valori() As Object) As DataTable
        Dim dtt As New DataTable
        ' The connection is disposed before returning, so the DataTable holds no open connection.
        Using conn As DbConnection = ApriDB()
            Using cmd As DbCommand = Comando(conn, strSQL, valori)
                Using rdr As DbDataReader = cmd.ExecuteReader()
                    dtt.Load(rdr)
                End Using
            End Using
        End Using
        ' Loaded columns take the database's constraints; the form adds and edits rows freely.
        For Each col As DataColumn In dtt.Columns
            col.ReadOnly = False
            col.AllowDBNull = True
            col.MaxLength = -1
        Next
        ' Removing the key lets the form hold rows with duplicate or still-empty keys.
        ' AcceptChanges marks every loaded row Unchanged, so SalvaTabella writes only the edits
        ' made afterwards.
        dtt.PrimaryKey = Nothing
        dtt.AcceptChanges()
        Return dtt
    End Function

    Protected Overridable Function Esegui(ByVal strSQL As String, ByVal ParamArray valori() As Object) As Integer
        Using conn As DbConnection = ApriDB()
            Using cmd As DbCommand = Comando(conn, strSQL, valori)
                ' Returns the affected row count, which the callers in this class ignore.
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    Private Function Comando(ByVal conn As DbConnection, ByVal strSQL As String, ByVal valori() As Object) As DbCommand
        ' The connection is opened only if ApriDB returned it closed.
        If conn.State <> ConnectionState.Open Then conn.Open()
        Dim cmd As DbCommand = conn.CreateCommand()
        cmd.CommandText = strSQL
        ' Parameters are named by position, so valori(i) becomes @p{i}. For example, Query(sql,
        ' "01", 7) binds @p0 = "01" and @p1 = 7, and the SQL text must use the same numbering.
        ' Nothing is sent as DBNull.
        For i As Integer = 0 To valori.Length - 1
            Dim par As DbParameter = cmd.CreateParameter()
            par.ParameterName = "@p" & i
            par.Value = If(valori(i), DBNull.Value)
            cmd.Parameters.Add(par)
        Next
        Return cmd
    End Function

    Private Shared Sub Metti(ByRef ds As DataSet, ByVal dtt As DataTable, ByVal strTab As String)
        ' ds is ByRef so that a Nothing dataset is created here and handed back to the caller.
        If ds Is Nothing Then ds = New DataSet
        dtt.TableName = strTab
        ' Removing first keeps Tables.Add from throwing on a duplicate table name.
        If ds.Tables.Contains(strTab) Then ds.Tables.Remove(strTab)
        ds.Tables.Add(dtt)
    End Sub

    ' The table's own columns (those the database has; the xx_ descriptions stay out).
    Private Function ColonneDb(ByVal strTab As String) As List(Of String)
        ' WHERE 1 = 0 returns no rows but still brings back the table's column names, in database
        ' order. Each call costs a round trip.
        Dim dtt As DataTable = Query("SELECT * FROM " & strTab & " WHERE 1 = 0")
        Return dtt.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToList
    End Function

    ' Writes the added, changed and deleted rows of dtt to strTab, rows found by their key columns.
    Protected Overridable Function SalvaTabella(ByVal dtt As DataTable, ByVal strTab As String, ByVal ParamArray chiavi() As String) As Boolean
        ' Only columns both in the database and in dtt are written, so the xx_ description columns
        ' are never sent. Unchanged rows match no Case and are skipped.
        Dim colonne As List(Of String) = ColonneDb(strTab).Where(Function(c) dtt.Columns.Contains(c)).ToList
        For Each dtr As DataRow In dtt.Rows
            Dim valori As New List(Of Object)
            Select Case dtr.RowState
                Case DataRowState.Deleted
                    ' A deleted row's Current values cannot be read, so its keys come from the
                    ' Original version. The key parameters start at @p0 because valori is still
                    ' empty.
                    Esegui("DELETE FROM " & strTab & " WHERE " & Where(chiavi, dtr, DataRowVersion.Original, valori), valori.ToArray)
                Case DataRowState.Added
                    ' Columns left empty take the table's defaults.
                    Dim nuove As List(Of String) = colonne.Where(Function(c) Not IsDBNull(dtr(c))).ToList
                    For Each c As String In nuove
                        valori.Add(Valore(dtr(c)))
                    Next
                    Esegui("INSERT INTO " & strTab & " (" & String.Join(", ", nuove) & ") VALUES (" &
                           String.Join(", ", nuove.Select(Function(c, i) "@p" & i)) & ")", valori.ToArray)
                Case DataRowState.Modified
                    ' Columns still empty keep what the table holds (the defaults the INSERT left them).
                    Dim scritte As List(Of String) = colonne.Where(Function(c) Not (IsDBNull(dtr(c)) AndAlso IsDBNull(dtr(c, DataRowVersion.Original)))).ToList
                    For Each c As String In scritte
                        valori.Add(Valore(dtr(c)))
                    Next
                    ' SET uses @p0 to @p(n-1), and Where continues from valori.Count = n. With two
                    ' changed columns, for example: SET a = @p0, b = @p1 WHERE codditt = @p2 AND
                    ' tb_codmodello = @p3. Original key values let a row whose key was edited
                    ' still find its stored record.
                    Dim strSet As String = String.Join(", ", scritte.Select(Function(c, i) c & " = @p" & i))
                    Esegui("UPDATE " & strTab & " SET " & strSet & " WHERE " & Where(chiavi, dtr, DataRowVersion.Original, valori), valori.ToArray)
            End Select
        Next
        ' The rows' states are accepted by the caller once the whole template is written.
        Return True
    End Function

    Private Shared Function Where(ByVal chiavi() As String, ByVal dtr As DataRow, ByVal ver As DataRowVersion, ByVal valori As List(Of Object)) As String
        Dim parti As New List(Of String)
        For Each k As String In chiavi
            ' The parameter number is taken from valori before the value is appended, so the
            ' numbering continues whatever the caller has already added.
            parti.Add(k & " = @p" & valori.Count)
            valori.Add(Valore(dtr(k, ver)))
        Next
        Return String.Join(" AND ", parti)
    End Function

    Private Shared Function Valore(ByVal v As Object) As Object
        ' Turns Nothing into DBNull and passes every other value, DBNull included, through
        ' unchanged.
        Return If(v, DBNull.Value)
    End Function

    ' Copies the rows of a template under another code, with some columns set to given values.
    Private Sub Copia(ByVal strTab As String, ByVal strColCodice As String, ByVal strDitta As String, ByVal nOrigine As Integer, ByVal nDestinazione As Integer,
                      ByVal fissi As Dictionary(Of String, Object))
        ' A single INSERT … SELECT copies every row of the source template in the company.
        ' Parameters are @p0 company, @p1 source and @p2 destination, and fixed values take @p3
        ' upward. For example, with columns codditt, mf_codmodello, mf_riga and mf_default, it
        ' selects codditt, @p2, mf_riga, @p3, so row numbers are kept.
        Dim colonne As List(Of String) = ColonneDb(strTab)
        Dim valori As New List(Of Object) From {strDitta, nOrigine, nDestinazione}
        Dim sel As New List(Of String)
        For Each c As String In colonne
            ' The code column is matched case-insensitively, and it always takes the destination
            ' code, even if fissi also names it.
            If c.Equals(strColCodice, StringComparison.OrdinalIgnoreCase) Then
                sel.Add("@p2")
            ElseIf fissi IsNot Nothing AndAlso fissi.ContainsKey(c.ToLower) Then
                sel.Add("@p" & valori.Count)
                valori.Add(fissi(c.ToLower))
            Else
                sel.Add(c)
            End If
        Next
        Esegui("INSERT INTO " & strTab & " (" & String.Join(", ", colonne) & ") SELECT " & String.Join(", ", sel) &
               " FROM " & strTab & " WHERE codditt = @p0 AND " & strColCodice & " = @p1", valori.ToArray)
    End Sub

#End Region

End Class

Imports System.Data.Common
Imports System.Data.SqlClient

''' <summary>
''' Data class of the XML mapping rules (BDQQMAPX, loaded by CLEQQMAPX.Init): the rules
''' (LANBERIA_FE_Map_Xml_Regole, one per company, identity rg_idregola), their parameters
''' (LANBERIA_FE_Map_Xml_RegoleDett, keyed by dr_idregola and dr_riga) and the lists the form's
''' combos read: XML sections and their detail fields, business tables, document types, bolla/fattura
''' types, companies. Errors go to GestErr and give False.
''' </summary>
Public Class CLDQQMAPX
    Inherits CLD__BASE

    ''' <summary>
    ''' The two table names are joined into the SQL text as constants, while every value reaches the
    ''' database as a parameter through Comando.
    ''' </summary>
    Const TAB_REGOLE As String = "LANBERIA_FE_Map_Xml_Regole"
    Const TAB_REGOLEDETT As String = "LANBERIA_FE_Map_Xml_RegoleDett"

#Region "Letture"

    ''' <summary>The rules of every company, with the account's and the operation type's descriptions.</summary>
    Public Overridable Function GetRegole(ByRef ds As DataSet) As Boolean
        Try
            ' The LEFT JOINs keep rules that have no account or operation type, with Null
            ' descriptions. The xx_ columns are only for display: Colonne never selects them, so
            ' SalvaRegola does not write them back.
            Dim dtt As DataTable = Leggi("SELECT r.*, an.an_descr1 AS xx_conto_desc, t.to_descrizione AS xx_tipoopz" &
                                        " FROM " & TAB_REGOLE & " r" &
                                        " LEFT JOIN anagra an ON an.codditt = r.codditt AND an.an_conto = r.rg_conto" &
                                        " LEFT JOIN LANBERIA_FE_Map_Xml_TipiOperazioni t ON t.to_idtipoopz = r.rg_idtipoopz" &
                                        " ORDER BY r.codditt, r.rg_ordineapp, r.rg_idregola")
            ' SalvaRegola looks the table up by this name, so the two must stay equal.
            dtt.TableName = TAB_REGOLE
            If ds Is Nothing Then ds = New DataSet
            ' DataSet.Tables.Add throws when a table with the same name already exists, so a
            ' reload first drops the old copy together with its unsaved edits.
            If ds.Tables.Contains(TAB_REGOLE) Then ds.Tables.Remove(TAB_REGOLE)
            ds.Tables.Add(dtt)
            ' Every row starts Unchanged, so SalvaRegola's Added, Modified and Deleted selections
            ' see only the edits made after this load.
            dtt.AcceptChanges()
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>The parameters of one rule of the company, as table LANBERIA_FE_Map_Xml_RegoleDett of ds.</summary>
    Public Overridable Function GetRegoleDett(ByVal strDitta As String, ByVal lIdRegola As Integer, ByRef ds As DataSet) As Boolean
        Try
            ' The join on the rules and the codditt filter give no rows when the rule id belongs
            ' to another company.
            Dim dtt As DataTable = Leggi("SELECT d.* FROM " & TAB_REGOLEDETT & " d" &
                                        " INNER JOIN " & TAB_REGOLE & " r ON r.rg_idregola = d.dr_idregola" &
                                        " WHERE r.codditt = @p0 AND d.dr_idregola = @p1 ORDER BY d.dr_ordineapp, d.dr_riga", strDitta, lIdRegola)
            ' SalvaRegola reads the parameters under this name.
            dtt.TableName = TAB_REGOLEDETT
            If ds Is Nothing Then ds = New DataSet
            If ds.Tables.Contains(TAB_REGOLEDETT) Then ds.Tables.Remove(TAB_REGOLEDETT)
            ds.Tables.Add(dtt)
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>Document types: code hh_tipork, description hh_descr.</summary>
    Public Overridable Function GetTipiDocumento(ByRef dttTable As DataTable) As Boolean
        Try
            ' Listed by description, not by code.
            dttTable = Leggi("SELECT hh_tipork, hh_descr FROM LANBERIA_FE_TabTipork ORDER BY hh_descr")
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Bolla/fattura types of one company: code tb_codtpbf and description tb_destpbf, ordered by
    ''' code.
    ''' </summary>
    Public Overridable Function GetTipiBollaFattura(ByVal strDitta As String, ByRef dttTable As DataTable) As Boolean
        Try
            dttTable = Leggi("SELECT tb_codtpbf, tb_destpbf FROM tabtpbf WHERE codditt = @p0 ORDER BY tb_codtpbf", strDitta)
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>XML sections: id sz_idsezxml, text xx_sezxmldescr.</summary>
    Public Overridable Function GetSezioni(ByRef dttTable As DataTable) As Boolean
        Try
            ' The description is aliased to xx_sezxmldescr, the name the combo binds to.
            dttTable = Leggi("SELECT sz_idsezxml, sz_descrizione AS xx_sezxmldescr FROM LANBERIA_FE_Map_Xml_Sezioni ORDER BY sz_descrizione")
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>The detail fields of one XML section: id sf_idsezdett, text xx_sezdettdescr.</summary>
    Public Overridable Function GetSezioniDett(ByVal lIdSezXml As Integer, ByRef dttTable As DataTable) As Boolean
        Try
            dttTable = Leggi("SELECT sf_idsezdett, sf_descrizione AS xx_sezdettdescr FROM LANBERIA_FE_Map_Xml_SezioniDett" &
                             " WHERE sf_idsezxml = @p0 ORDER BY sf_descrizione", lIdSezXml)
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>One detail field of a section, with its data type (sf_tipodato) and length (sf_lunghezza).</summary>
    Public Overridable Function GetSezioniDettByIDSezDett(ByVal lIdSezDett As Integer, ByRef dttTable As DataTable) As Boolean
        Try
            ' SELECT * returns the whole row, with its data type and length columns. An unknown id
            ' gives an empty table and still returns True.
            dttTable = Leggi("SELECT * FROM LANBERIA_FE_Map_Xml_SezioniDett WHERE sf_idsezdett = @p0", lIdSezDett)
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>The business tables a section's parameters may read: id tx_idtabellabus, table name tx_descrizione.</summary>
    Public Overridable Function GetTabelleBus(ByVal lIdSezXml As Integer, ByRef dttTable As DataTable) As Boolean
        Try
            ' tx_descrizione holds a table name, and GetDatiCampo matches it against
            ' INFORMATION_SCHEMA.
            dttTable = Leggi("SELECT tx_idtabellabus, tx_descrizione FROM LANBERIA_FE_Map_Xml_TabelleBus" &
                             " WHERE tx_idsezxml = @p0 ORDER BY tx_descrizione", lIdSezXml)
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Companies: code codditt and name tb_azrags, ordered by code.
    ''' </summary>
    Public Overridable Function GetDitte(ByRef dttTable As DataTable) As Boolean
        Try
            dttTable = Leggi("SELECT codditt, tb_azrags FROM tabanaz ORDER BY codditt")
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' The database type (e.g. varchar, int, datetime) and maximum length of a column of the business
    ''' table with id lIdTabellaBus; both stay as they are when the column is not found.
    ''' </summary>
    Public Overridable Function GetDatiCampo(ByVal lIdTabellaBus As Integer, ByVal strCampo As String, ByRef strTipo As String, ByRef lLunghezza As Integer) As Boolean
        Try
            ' Table and column names are compared through LOWER, so "RG_Conto" finds rg_conto. For
            ' varchar(max), SQL Server reports CHARACTER_MAXIMUM_LENGTH as -1.
            Dim dtt As DataTable = Leggi("SELECT c.DATA_TYPE, c.CHARACTER_MAXIMUM_LENGTH FROM INFORMATION_SCHEMA.COLUMNS c" &
                                        " INNER JOIN LANBERIA_FE_Map_Xml_TabelleBus t ON LOWER(c.TABLE_NAME) = LOWER(t.tx_descrizione)" &
                                        " WHERE t.tx_idtabellabus = @p0 AND LOWER(c.COLUMN_NAME) = LOWER(@p1)", lIdTabellaBus, strCampo)
            ' A missing table id or column returns False here without a GestErr report.
            If dtt.Rows.Count = 0 Then Return False
            ' The type is lowercased, so callers compare against names such as "varchar".
            strTipo = CLN__STD.NTSCStr(dtt.Rows(0)("DATA_TYPE")).ToLower
            lLunghezza = CLN__STD.NTSCInt(dtt.Rows(0)("CHARACTER_MAXIMUM_LENGTH"))
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

#End Region

#Region "Salvataggio"

    ''' <summary>
    ''' Writes the changed rules and parameters in one transaction: deleted rules with their parameters,
    ''' new rules (the database gives rg_idregola), changed rules, then deleted, new and changed
    ''' parameters. Only the rg_/dr_ columns and codditt are written.
    ''' </summary>
    Public Overridable Function SalvaRegola(ByVal ds As DataSet) As Boolean
        ' ApriTrans assigns this ByRef. It stays Nothing when opening fails, which the Finally
        ' block checks.
        Dim dbConn As DbConnection = Nothing
        Try
            Dim dttTes As DataTable = ds.Tables(TAB_REGOLE)
            Dim dttRig As DataTable = ds.Tables(TAB_REGOLEDETT)
            ' Comando attaches traDb to each command whose connection is dbConn, and that is how
            ' the statements below join this transaction.
            ApriTrans(dbConn)

            ' A deleted row exposes only its Original version. Its parameters are removed before
            ' the rule, so no parameter is left pointing at a removed rule.
            For Each dr As DataRow In dttTes.Select(Nothing, Nothing, DataViewRowState.Deleted)
                Dim lId As Integer = CLN__STD.NTSCInt(dr("rg_idregola", DataRowVersion.Original))
                Esegui(dbConn, "DELETE FROM " & TAB_REGOLEDETT & " WHERE dr_idregola = @p0", lId)
                Esegui(dbConn, "DELETE FROM " & TAB_REGOLE & " WHERE rg_idregola = @p0", lId)
            Next
            ' rg_idregola is left out, so the INSERT leaves it to the identity column and the
            ' UPDATE never rewrites the key.
            Dim aColTes As List(Of String) = Colonne(dttTes, "rg_", "rg_idregola")
            ' Added rows are those created since the last AcceptChanges, for example since the
            ' load in GetRegole.
            For Each dr As DataRow In dttTes.Select(Nothing, Nothing, DataViewRowState.Added)
                Inserisci(dbConn, TAB_REGOLE, aColTes, dr)
            Next
            For Each dr As DataRow In dttTes.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
                ' The Original id is used as the key, so a row is still found even if its id was
                ' edited.
                Aggiorna(dbConn, TAB_REGOLE, aColTes, dr, "rg_idregola = @k0", dr("rg_idregola", DataRowVersion.Original))
            Next

            ' DataSet.Tables returns Nothing for a name it does not hold, so saving without loaded
            ' parameters writes only the rules.
            If dttRig IsNot Nothing Then
                For Each dr As DataRow In dttRig.Select(Nothing, Nothing, DataViewRowState.Deleted)
                    Esegui(dbConn, "DELETE FROM " & TAB_REGOLEDETT & " WHERE dr_idregola = @p0 AND dr_riga = @p1",
                           dr("dr_idregola", DataRowVersion.Original), dr("dr_riga", DataRowVersion.Original))
                Next
                ' The empty exclusion keeps every dr_ column, including dr_idregola and dr_riga,
                ' so a new parameter row must carry both key values.
                Dim aColRig As List(Of String) = Colonne(dttRig, "dr_", "")
                For Each dr As DataRow In dttRig.Select(Nothing, Nothing, DataViewRowState.Added)
                    Inserisci(dbConn, TAB_REGOLEDETT, aColRig, dr)
                Next
                For Each dr As DataRow In dttRig.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)
                    Aggiorna(dbConn, TAB_REGOLEDETT, aColRig, dr, "dr_idregola = @k0 AND dr_riga = @k1",
                             dr("dr_idregola", DataRowVersion.Original), dr("dr_riga", DataRowVersion.Original))
                Next
            End If

            ' Reached only when no statement threw. Any exception goes to the Catch path instead.
            ChiudiTrans()
            Return True
        Catch ex As Exception
            ' An exception thrown inside ApriTrans may leave no transaction open, hence the
            ' IsInTrans check before AnnullaTrans.
            If IsInTrans() Then AnnullaTrans()
            CLN__STD.GestErr(ex, Me)
        Finally
            If dbConn IsNot Nothing Then dbConn.Dispose()
        End Try
    End Function

#End Region

#Region "SQL con parametri"

    ''' <summary>The columns of dtt named prefix* (and codditt) but strEscludi, as the database table has them.</summary>
    Protected Overridable Function Colonne(ByVal dtt As DataTable, ByVal strPrefisso As String, ByVal strEscludi As String) As List(Of String)
        ' Names are compared in lowercase, so strPrefisso and strEscludi must be given in
        ' lowercase. For example, rg_idregola, rg_conto, codditt and xx_conto_desc with ("rg_",
        ' "rg_idregola") give rg_conto and codditt, in their original case.
        Dim l As New List(Of String)
        For Each c As DataColumn In dtt.Columns
            If (c.ColumnName.ToLower.StartsWith(strPrefisso) OrElse c.ColumnName.ToLower = "codditt") AndAlso c.ColumnName.ToLower <> strEscludi Then l.Add(c.ColumnName)
        Next
        Return l
    End Function

    Protected Overridable Sub Inserisci(ByVal dbConn As DbConnection, ByVal strTabella As String, ByVal aCol As List(Of String), ByVal dr As DataRow)
        ' Placeholder i matches column i. Three columns give "(codditt, rg_conto, rg_ordineapp)
        ' VALUES (@p0, @p1, @p2)", filled from the row's current values.
        Dim aPar As New List(Of String)
        For i As Integer = 0 To aCol.Count - 1
            aPar.Add("@p" & i)
        Next
        Esegui(dbConn, "INSERT INTO " & strTabella & " (" & String.Join(", ", aCol) & ") VALUES (" & String.Join(", ", aPar) & ")",
               aCol.Select(Function(c) dr(c)).ToArray)
    End Sub

    Protected Overridable Sub Aggiorna(ByVal dbConn As DbConnection, ByVal strTabella As String, ByVal aCol As List(Of String), ByVal dr As DataRow, ByVal strWhere As String, ParamArray aChiave() As Object)
        Dim aSet As New List(Of String)
        For i As Integer = 0 To aCol.Count - 1
            aSet.Add(aCol(i) & " = @p" & i)
        Next
        Dim aVal As List(Of Object) = aCol.Select(Function(c) dr(c)).ToList
        ' Comando adds the @p values, and the @k keys are added on the same command before it
        ' runs.
        Using cmd As SqlCommand = Comando(dbConn, "UPDATE " & strTabella & " SET " & String.Join(", ", aSet) & " WHERE " & strWhere, aVal.ToArray)
            For i As Integer = 0 To aChiave.Length - 1
                cmd.Parameters.AddWithValue("@k" & i, aChiave(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The connection is cast to SqlConnection, so only SQL Server connections work here.
    ''' </summary>
    Protected Overridable Function Comando(ByVal dbConn As DbConnection, ByVal strSql As String, ByVal aVal() As Object) As SqlCommand
        Dim cmd As New SqlCommand(strSql, CType(dbConn, SqlConnection))
        ' SqlCommand refuses to run on a connection with a pending local transaction unless that
        ' transaction is set. Leggi's own connection gets no transaction.
        If traDb IsNot Nothing AndAlso traDb.Connection Is dbConn Then cmd.Transaction = CType(traDb, SqlTransaction)
        For i As Integer = 0 To aVal.Length - 1
            ' A parameter whose Value is Nothing is not sent by SqlClient, so Nothing becomes
            ' DBNull to reach the database as NULL.
            cmd.Parameters.AddWithValue("@p" & i, If(aVal(i), DBNull.Value))
        Next
        Return cmd
    End Function

    ''' <summary>
    ''' Returns the affected row count, which SalvaRegola does not check.
    ''' </summary>
    Protected Overridable Function Esegui(ByVal dbConn As DbConnection, ByVal strSql As String, ParamArray aVal() As Object) As Integer
        Using cmd As SqlCommand = Comando(dbConn, strSql, aVal)
            Return cmd.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>
    ''' Each read opens and disposes its own connection from ApriDB. Reads therefore run outside any
    ''' transaction that SalvaRegola holds open.
    ''' </summary>
    Protected Overridable Function Leggi(ByVal strSql As String, ParamArray aVal() As Object) As DataTable
        Dim dtt As New DataTable
        Using dbConn As DbConnection = ApriDB()
            ' ApriDB may hand back a connection that is already open, which is why it is opened
            ' only when needed.
            If dbConn.State <> ConnectionState.Open Then dbConn.Open()
            Using cmd As SqlCommand = Comando(dbConn, strSql, aVal)
                Using da As New SqlDataAdapter(cmd)
                    da.Fill(dtt)
                End Using
            End Using
        End Using
        Return dtt
    End Function

#End Region

End Class

''' <summary>
''' Reads and rewrites a set of code-mapping tables through the base class's OpenRecordset and
''' Execute helpers. The DataSet overload of GetData loads eleven named tables whose names match
''' TabellaInMap members, because SalvaDati finds the table to save with the enum's ToString.
''' SalvaDati saves one table per call, mostly by deleting every stored row and reinserting the rows
''' still present. The document-type table is the exception: SalvaTipoDoc applies deletes, inserts
''' and updates row by row, keyed on original values. The other functions return code/description
''' lookups, read one parameter, or derive new document-type rows from stock documents; most report
''' errors through CLN__STD.GestErr and return False.
''' </summary>
Public Class CLDQQMAPT
    Inherits CLD__BASE

#Region "Metodi"

    ''' <summary>
    ''' Returns True and fills strDescrizione from the first matching description row. With no match
    ''' or a caught error it returns False and leaves strDescrizione unchanged.
    ''' </summary>
    Public Overridable Function ValidaCodiceTipoDocumento(ByVal strTipoDocumento As String, ByRef strDescrizione As String) As Boolean

        Try
            Dim strSQL As String
            Dim dttResult As DataTable
            strSQL = "SELECT Descrizione FROM LANBERIA_FE_Map_D_TipiDocumento WHERE TipoDocumento = " & CLN__STD.CStrSQL(strTipoDocumento)

            dttResult = MyBase.OpenRecordset(strSQL)
            ' If several rows share the code, only the first row's description is used.
            If dttResult.Rows.Count > 0 Then
                strDescrizione = Convert.ToString(dttResult.Rows(0).Item("Descrizione"))
                ValidaCodiceTipoDocumento = True
                ' Exit Function skips the False assignment below. An empty result and a caught
                ' error both fall through to it.
                Exit Function
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
        ValidaCodiceTipoDocumento = False

    End Function

    ''' <summary>
    ''' Returns False only when GetTableStructure reports failure for sTab. The structure it loads
    ''' into DtTmp is only a side effect and is not used.
    ''' </summary>
    Public Overridable Function Test_TableExist(ByVal sTab As String, ByVal bArcproc As Boolean) As Boolean

        Dim DtTmp As New DataTable
        Dim bRet As Boolean = True

        Try

            If Not MyBase.GetTableStructure(sTab, False, DtTmp) Then
                bRet = False
            End If

            Return bRet
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try

        Return bRet

    End Function

    ''' <summary>
    ''' Fills ds with eleven tables under fixed names, each from its own query. Later calls with the
    ''' same DataSet replace the earlier tables instead of adding duplicates.
    ''' </summary>
    Public Overridable Function [GetData](ByRef ds As DataSet, ByVal strCodditt As String) As Boolean
        Dim strSql As String = ""
        Try
            ' ModalitaPagamento stands in for the whole set from a previous call. Removing all
            ' eleven first prevents name clashes when the queries below add them again.
            If ds.Tables.Contains("ModalitaPagamento") Then
                ds.Tables.Remove("ModalitaPagamentoFP")
                ds.Tables.Remove("ModalitaPagamento")
                ds.Tables.Remove("Natura")
                ds.Tables.Remove("CausalePagamento")
                ds.Tables.Remove("CondizionePagamento")
                ds.Tables.Remove("TipoCassa")
                ds.Tables.Remove("TipoRitenuta")
                ds.Tables.Remove("TipoDocumento")
                ds.Tables.Remove("Carattere")
                ds.Tables.Remove("TipiDocumentoPrimaNota")
                ds.Tables.Remove("ContatoriPrimaNota")
            End If

            ' The left joins keep every mapping row even when its payment code or subtype has no
            ' match. In that case the xx_ description columns are null.
            strSql = "select LANBERIA_FE_Map_ModalitaPagamento.*," & _
                               " tabpaga.tb_despaga as xx_descrpagamento ," & _
                               "tabstpg.tb_desstpg as xx_descrsottotipo" & _
                           " from LANBERIA_FE_Map_ModalitaPagamento " & _
                           " left join tabpaga on LANBERIA_FE_Map_ModalitaPagamento.ID_CodicePagamento = tabpaga.tb_codpaga " & _
                           " left join tabstpg on LANBERIA_FE_Map_ModalitaPagamento.ID_CodiceSottotipoPagamento = tabstpg.tb_codstpg" & _
                           " Order by ID_TipoPagamento, ID_CodicePagamento,ID_CodiceSottotipoPagamento"
            ' The table name passed here must equal the TabellaInMap member name, because
            ' SalvaDati looks the table up with that string.
            MyBase.OpenRecordset(strSql, CLE__APP.DBTIPO.stringa_di_connessione, "ModalitaPagamento", ds, Nothing)

            strSql = "select LANBERIA_FEPA_Map_ModalitaPagamento.*" & _
                           " from LANBERIA_FEPA_Map_ModalitaPagamento " & _
                           " Order by ModalitaPagamentoFP"
            MyBase.OpenRecordset(strSql, CLE__APP.DBTIPO.stringa_di_connessione, "ModalitaPagamentoFP", ds, Nothing)

            ' The inner join drops Natura rows whose ID_CodiceIva has no tabciva entry. row_number
            ' gives each row left a sequence number, xx_progr, in code order.
            strSql = "select LANBERIA_FE_Map_Natura.*," & _
                     " tabciva.tb_desciva as xx_descrcodiceiva," & _
                     " row_number() over (order by ID_CodiceIva, Natura) xx_progr " & _
                     " from LANBERIA_FE_Map_Natura" & _
                     " inner join tabciva on LANBERIA_FE_Map_Natura.ID_CodiceIva = tabciva.tb_codciva" & _
                     " Order by ID_CodiceIva"
            MyBase.OpenRecordset(strSql, CLE__APP.DBTIPO.stringa_di_connessione, "Natura", ds, Nothing)

            ' The column is aliased codice_causpag, and SalvaDati reads it back under that alias
            ' when reinserting. The other small tables below follow the same alias pattern.
            strSql = "select Caus.Codice as codice_causpag, Caus.CausalePagamento" & _
                     " From LANBERIA_FE_Map_CausaliPagamento Caus "

            MyBase.OpenRecordset(strSql, CLE__APP.DBTIPO.stringa_di_connessione, "CausalePagamento", ds, Nothing)

            strSql = "select Cond.Codice as codice_condpag, Cond.CondizionePagamento" & _
                     " from LANBERIA_FE_Map_CondizioniPagamento Cond "

            MyBase.OpenRecordset(strSql, CLE__APP.DBTIPO.stringa_di_connessione, "CondizionePagamento", ds, Nothing)

            strSql = "select TipoCassa.Codice as codice_tipcass, TipoCassa.tipocassa" & _
                     " from LANBERIA_FE_Map_TipiCassa TipoCassa "

            MyBase.OpenRecordset(strSql, CLE__APP.DBTIPO.stringa_di_connessione, "TipoCassa", ds, Nothing)

            strSql = "select TipoRit.Codice as codice_tiprit, TipoRit.tiporitenuta" & _
                     " from LANBERIA_FE_Map_TipiRitenuta TipoRit"

            MyBase.OpenRecordset(strSql, CLE__APP.DBTIPO.stringa_di_connessione, "TipoRitenuta", ds, Nothing)

            ' This is the only query filtered by company. xx_progr numbers the rows by hh_tipork,
            ' then hh_tipobf, then hh_tipo_doc_fe. The join to tabtpbf also matches on codditt, so
            ' each description comes from the same company's table.
            strSql = "SELECT td.*, tbf.tb_destpbf xx_destpbf, row_number() over (order by td.hh_tipork, td.hh_tipobf, td.hh_tipo_doc_fe) xx_progr
                FROM LANBERIA_FE_Map_TipiDocumento AS td LEFT OUTER JOIN
	                tabtpbf AS tbf ON td.codditt = tbf.codditt AND td.hh_tipobf = tbf.tb_codtpbf
                WHERE td.codditt = " & CLN__STD.CStrSQL(strCodditt)

            MyBase.OpenRecordset(strSql, CLE__APP.DBTIPO.stringa_di_connessione, "TipoDocumento", ds, Nothing)

            strSql = "select ID_Char, Carattere, Sostituzione " & _
                     " from LANBERIA_FE_Map_Caratteri Carat"

            MyBase.OpenRecordset(strSql, CLE__APP.DBTIPO.stringa_di_connessione, "Carattere", ds, Nothing)

            ' IsNull turns a missing causal or document-type description into a single space, so
            ' these display columns never hold null.
            strSql = "SELECT M.*
	                    ,IsNull(T.tb_descauc, ' ') AS xx_DescrCauc
	                    ,IsNull(P.Descrizione, ' ') AS xx_DescrTipoDoc
                    FROM LANBERIA_FE_Map_TipiDocumento_Causali M
                    LEFT JOIN TABCAUC T ON M.Causale = T.tb_codcauc
                    LEFT JOIN [dbo].[LANBERIA_FE_Map_D_TipiDocumento] P ON P.TipoDocumento = M.TipoDocumento"

            MyBase.OpenRecordset(strSql, CLE__APP.DBTIPO.stringa_di_connessione, "TipiDocumentoPrimaNota", ds, Nothing)

            ' TipoDocumento is aliased TipoDocumento2, and SalvaDati writes that alias back into
            ' the TipoDocumento column. This query returns counters for every company.
            strSql = "SELECT M.codditt
	                    ,M.anno
	                    ,M.serie
	                    ,M.TipoDocumento AS TipoDocumento2
	                    ,IsNull(P.Descrizione, ' ') AS xx_DescrTipoDoc2
	                    ,M.numeratore
                    FROM [LANBERIA_FE_Map_ContatoriPrimaNota] M
                    LEFT JOIN [dbo].[LANBERIA_FE_Map_D_TipiDocumento] P ON P.TipoDocumento = M.TipoDocumento"

            MyBase.OpenRecordset(strSql, CLE__APP.DBTIPO.stringa_di_connessione, "ContatoriPrimaNota", ds, Nothing)

            ' True only when all eleven loads succeed. After a caught error the function returns
            ' False, and ds may hold only the tables loaded before the failure.
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Returns a two-column lookup, cod and val, for the table named by nomeTabella. dtTable is
    ''' replaced by the new result.
    ''' </summary>
    Public Overridable Function [GetData](ByVal nomeTabella As String, ByRef dtTable As DataTable) As Boolean
        Dim strSql As String = ""
        ' Enum.Parse runs outside the Try block. A name that is not a TabellaInMap member throws
        ' to the caller instead of going to GestErr. Matching is case-sensitive.
        Dim tabella As TabellaInMap = System.Enum.Parse(GetType(TabellaInMap), nomeTabella)
        Try
            Select Case tabella
                Case TabellaInMap.CausalePagamento
                    strSql = "select CausalePagamento as cod, CausalePagamento + ' - ' + descrizione as val" & _
                                " from LANBERIA_FE_Map_D_CausaliPagamento"
                Case TabellaInMap.CondizionePagamento
                    strSql = "select CondizionePagamento as cod, CondizionePagamento + ' - ' + descrizione as val" & _
                             " from LANBERIA_FE_Map_D_CondizioniPagamento"
                Case TabellaInMap.ModalitaPagamento
                    strSql = "select modalitapagamento as cod, modalitapagamento + ' - ' + descrizione as val" & _
                             " from LANBERIA_FE_Map_D_ModalitaPagamento"
                Case TabellaInMap.Natura
                    strSql = "select natura as cod, natura + ' - ' + descrizione as val " & _
                             " from LANBERIA_FE_Map_D_Natura"
                Case TabellaInMap.TipoCassa
                    strSql = "select TipoCassa as cod, TipoCassa + ' - ' + descrizione as val" & _
                             " from LANBERIA_FE_Map_D_TipiCassa"
                Case TabellaInMap.TipoDocumento
                    strSql = "select TipoDocumento as cod, TipoDocumento + ' - ' + descrizione as val" & _
                             " from LANBERIA_FE_Map_D_TipiDocumento"
                Case TabellaInMap.TipoRitenuta
                    strSql = "select TipoRitenuta as cod, TipoRitenuta + ' - ' + descrizione as val" & _
                             " from LANBERIA_FE_Map_D_TipiRitenuta"
                Case TabellaInMap.ModalitaPagamentoFP
                    ' tb_codstpg is numeric, so str() formats it and ltrim removes str's leading
                    ' padding. Code 5 with description "Cash" gives "5 - Cash".
                    strSql = "select tb_codstpg as cod, ltrim(str(tb_codstpg)) + ' - ' + tb_desstpg as val" & _
                                " from tabstpg order by tb_codstpg"
                Case TabellaInMap.Carattere
                    ' For characters, val is the replacement text, not a description.
                    strSql = "select Carattere as cod, Sostituzione as val" & _
                                " from LANBERIA_FE_Map_Caratteri"
                Case TabellaInMap.TipiDocumentoPrimaNota
                    strSql = "select Causale as cod, TipoDocumento + ' - ' + Descrizione as val" & _
                                " from LANBERIA_FE_Map_TipiDocumento_Causali"
                ' Counters use the same causal/document-type query as TipiDocumentoPrimaNota.
                Case TabellaInMap.ContatoriPrimaNota
                    strSql = "select Causale as cod, TipoDocumento + ' - ' + Descrizione as val" & _
                                " from LANBERIA_FE_Map_TipiDocumento_Causali"
            End Select

            dtTable = MyBase.OpenRecordset(strSql)
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Saves one table of ds, chosen by tabella. For most tables it runs an unfiltered DELETE and
    ''' then one INSERT per row that is not marked deleted. Each statement runs on its own. An error
    ''' mid-loop stops the save with False and leaves the rows written so far.
    ''' </summary>
    Public Overridable Function SalvaDati(ds As DataSet, tabella As TabellaInMap, strDitta As String) As Boolean
        Dim sql As String = ""
        Dim nomeTabella As String = ""
        Try
            Select Case tabella
                Case TabellaInMap.CausalePagamento
                    nomeTabella = "LANBERIA_FE_Map_CausaliPagamento"
                    ' The DELETE has no WHERE clause, so the whole stored table is replaced by the
                    ' DataSet's contents.
                    sql = "DELETE FROM " & nomeTabella
                    MyBase.Execute(sql)
                    ' The DataSet table is found by the enum member's name, the same name GetData
                    ' gave it.
                    For Each row As DataRow In ds.Tables(tabella.ToString()).Rows
                        ' Rows marked deleted are skipped, both because they must not be saved and
                        ' because their current values cannot be read.
                        If row.RowState <> DataRowState.Deleted Then
                            sql = "INSERT INTO " + nomeTabella + _
                                    "(Codice,CausalePagamento) VALUES(" + _
                                            CLN__STD.CStrSQL(row("codice_causpag")) + "," +
                                            CLN__STD.CStrSQL(row("CausalePagamento")) + _
                                            ")"
                            MyBase.Execute(sql)
                        End If
                    Next
                Case TabellaInMap.CondizionePagamento
                    nomeTabella = "LANBERIA_FE_Map_CondizioniPagamento"
                    sql = "DELETE FROM " & nomeTabella
                    MyBase.Execute(sql)
                    For Each row As DataRow In ds.Tables(tabella.ToString()).Rows
                        If row.RowState <> DataRowState.Deleted Then
                            sql = "INSERT INTO " + nomeTabella + _
                                    "(Codice,CondizionePagamento) VALUES(" + _
                                            CLN__STD.CStrSQL(row("codice_condpag")) + "," +
                                            CLN__STD.CStrSQL(row("CondizionePagamento")) + _
                                            ")"
                            MyBase.Execute(sql)
                        End If
                    Next
                Case TabellaInMap.ModalitaPagamento
                    nomeTabella = "LANBERIA_FE_Map_ModalitaPagamento"
                    sql = "DELETE FROM " & nomeTabella
                    MyBase.Execute(sql)
                    For Each row As DataRow In ds.Tables(tabella.ToString()).Rows
                        If row.RowState <> DataRowState.Deleted Then
                            ' A blank subtype is set to 0 in the DataSet row itself. The caller's
                            ' data therefore also shows 0 after the save.
                            If row("ID_CodiceSottotipoPagamento") Is Nothing Or
                                    CLN__STD.NTSCStr(row("ID_CodiceSottotipoPagamento")).Trim = "" Then
                                row("ID_CodiceSottotipoPagamento") = 0
                            End If

                            ' Type and payment codes are written as unquoted numbers through
                            ' NTSCShort. The mode and the subtype go through CStrSQL.
                            sql = "INSERT INTO " + nomeTabella + _
                                    "(ID_TipoPagamento,ID_CodicePagamento,ModalitaPagamento,ID_CodiceSottotipoPagamento) VALUES(" & _
                                            CLN__STD.NTSCShort(row("ID_TipoPagamento")) & "," &
                                            CLN__STD.NTSCShort(row("ID_CodicePagamento")) & "," &
                                            CLN__STD.CStrSQL(row("ModalitaPagamento")) & "," &
                                            CLN__STD.CStrSQL(row("ID_CodiceSottotipoPagamento")) & _
                                            ")"
                            MyBase.Execute(sql)
                        End If
                    Next
                Case TabellaInMap.Natura
                    nomeTabella = "LANBERIA_FE_Map_Natura"
                    sql = "DELETE FROM " & nomeTabella
                    MyBase.Execute(sql)
                    For Each row As DataRow In ds.Tables(tabella.ToString()).Rows
                        If row.RowState <> DataRowState.Deleted Then
                            ' Both validity dates pass through NTSCDate before CDataSQL formats
                            ' them for the statement.
                            sql = "INSERT INTO " + nomeTabella + _
                                    "(ID_CodiceIva, Natura, dt_ini_val, dt_fine_val, TipoDato, RifNormativo) VALUES(" & _
                                            CLN__STD.NTSCShort(row("ID_CodiceIva")) & "," +
                                            CLN__STD.CStrSQL(row("Natura")) + "," +
                                            CLN__STD.CDataSQL(CLN__STD.NTSCDate(row("dt_ini_val"))) + "," +
                                            CLN__STD.CDataSQL(CLN__STD.NTSCDate(row("dt_fine_val"))) + "," +
                                            CLN__STD.CStrSQL(row("TipoDato")) + "," +
                                            CLN__STD.CStrSQL(row("RifNormativo")) + _
                                            ")"
                            MyBase.Execute(sql)
                        End If
                    Next
                Case TabellaInMap.TipoCassa
                    nomeTabella = "LANBERIA_FE_Map_TipiCassa"
                    sql = "DELETE FROM " & nomeTabella
                    MyBase.Execute(sql)
                    For Each row As DataRow In ds.Tables(tabella.ToString()).Rows
                        If row.RowState <> DataRowState.Deleted Then
                            sql = "INSERT INTO " + nomeTabella + _
                                    "(Codice,TipoCassa) VALUES(" + _
                                            CLN__STD.CStrSQL(row("codice_tipcass")) + "," +
                                            CLN__STD.CStrSQL(row("TipoCassa")) + _
                                            ")"
                            MyBase.Execute(sql)
                        End If
                    Next
                Case TabellaInMap.TipoDocumento
                    ' Document types skip the delete-all approach and return SalvaTipoDoc's result
                    ' directly. Deleted, added and modified rows are applied individually, keyed
                    ' on the company in strDitta.
                    Return SalvaTipoDoc(strDitta, ds.Tables(tabella.ToString()))
                Case TabellaInMap.TipoRitenuta
                    nomeTabella = "LANBERIA_FE_Map_TipiRitenuta"
                    sql = "DELETE FROM " & nomeTabella
                    MyBase.Execute(sql)
                    For Each row As DataRow In ds.Tables(tabella.ToString()).Rows
                        If row.RowState <> DataRowState.Deleted Then
                            sql = "INSERT INTO " + nomeTabella + _
                                    "(Codice,TipoRitenuta) VALUES(" + _
                                            CLN__STD.CStrSQL(row("codice_tiprit")) + "," +
                                            CLN__STD.CStrSQL(row("TipoRitenuta")) + _
                                            ")"
                            MyBase.Execute(sql)
                        End If
                    Next
                Case TabellaInMap.ModalitaPagamentoFP
                    nomeTabella = "LANBERIA_FEPA_Map_ModalitaPagamento"
                    sql = "DELETE FROM " & nomeTabella
                    MyBase.Execute(sql)
                    For Each row As DataRow In ds.Tables(tabella.ToString()).Rows
                        If row.RowState <> DataRowState.Deleted Then
                            ' The mode is converted with ToString before CStrSQL. The type and
                            ' subtype are written as numbers.
                            sql = "INSERT INTO " + nomeTabella + _
                                    "(ModalitaPagamentoFP,ID_TipoPagamentoFP,ID_SottotipoPagamentoFP) VALUES(" + _
                                            CLN__STD.CStrSQL(row("ModalitaPagamentoFP").ToString()) + "," &
                                            CLN__STD.NTSCShort(row("ID_TipoPagamentoFP")) & "," &
                                            CLN__STD.NTSCShort(row("ID_SottotipoPagamentoFP")) & _
                                            ")"
                            MyBase.Execute(sql)
                        End If
                    Next
                Case TabellaInMap.Carattere
                    nomeTabella = "LANBERIA_FE_Map_Caratteri"
                    sql = "DELETE FROM " & nomeTabella
                    MyBase.Execute(sql)
                    For Each row As DataRow In ds.Tables(tabella.ToString()).Rows
                        If row.RowState <> DataRowState.Deleted Then
                            ' ID_Char is written as an integer. The character and its replacement
                            ' are written as strings.
                            sql = "INSERT INTO " + nomeTabella + _
                                    "(ID_Char, Carattere, Sostituzione) VALUES(" & _
                                            CLN__STD.NTSCInt(row("ID_Char")) & "," +
                                            CLN__STD.CStrSQL(row("carattere")) + "," +
                                            CLN__STD.CStrSQL(row("sostituzione")) + _
                                            ")"
                            MyBase.Execute(sql)
                        End If
                    Next
                Case TabellaInMap.TipiDocumentoPrimaNota
                    nomeTabella = "LANBERIA_FE_Map_TipiDocumento_Causali"
                    Dim strSQL As String = "DELETE FROM " & nomeTabella
                    Execute(strSQL)
                    For Each objRow As DataRow In ds.Tables(tabella.ToString()).Rows
                        If objRow.RowState <> DataRowState.Deleted Then
                            ' Only Causale, TipoDocumento and Fatt_NC are stored. The xx_
                            ' description columns added by GetData exist only in the DataSet.
                            strSQL = "INSERT INTO " & nomeTabella & "(Causale,TipoDocumento,Fatt_NC) VALUES(" & _
                                                                                                          CLN__STD.NTSCInt(objRow("Causale")) & "," & _
                                                                                                          CLN__STD.CStrSQL(objRow("TipoDocumento")) & "," & _
                                                                                                          CLN__STD.CStrSQL(objRow("Fatt_NC")) & _
                                                                                                     ")"
                            Execute(strSQL)
                        End If
                    Next
                Case TabellaInMap.ContatoriPrimaNota
                    nomeTabella = "LANBERIA_FE_Map_ContatoriPrimaNota"
                    Dim strSQL As String = "DELETE FROM " & nomeTabella
                    Execute(strSQL)
                    For Each objRow As DataRow In ds.Tables(tabella.ToString()).Rows
                        If objRow.RowState <> DataRowState.Deleted Then
                            ' TipoDocumento2, the alias from GetData, is written back to the
                            ' TipoDocumento column.
                            strSQL = "INSERT INTO " & nomeTabella & " (codditt,anno,serie,TipoDocumento,numeratore) VALUES (" & _
                                                                                                          CLN__STD.CStrSQL(objRow("codditt")) & "," & _
                                                                                                          CLN__STD.NTSCInt(objRow("anno")) & "," & _
                                                                                                          CLN__STD.CStrSQL(objRow("serie")) & "," & _
                                                                                                          CLN__STD.CStrSQL(objRow("TipoDocumento2")) & "," & _
                                                                                                          CLN__STD.NTSCInt(objRow("numeratore")) & _
                                                                                                     ")"
                            Execute(strSQL)
                        End If
                    Next
            End Select
            ' Also returns True when tabella matches no case, in which case nothing is written.
            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Applies the pending changes of the document-type table in three passes: deleted rows, then
    ''' added rows, then modified rows. Each row is accepted right after its statement succeeds. A
    ''' retry after an error therefore only repeats rows not yet written. Rows are identified by
    ''' strDitta plus hh_tipork, hh_tipobf, hh_tipo_doc_fe and both validity dates.
    ''' </summary>
    Public Overridable Function SalvaTipoDoc(ByVal strDitta As String, ByRef dttTable As DataTable) As Boolean
        Dim strSql As String = ""
        Dim bInUpdate As Boolean = False
        Dim rowaarr() As System.Data.DataRow = Nothing
        Dim intIndice As Integer = 0
        Dim strInsertSQL_part2 As String = ""
        Dim dttOut As New DataTable

        Try
            '---------
            'cancelliamo le righe cancellate direttamente
            '---------
            bInUpdate = True
            ' Deleted rows keep only their original values, so every key column below is read with
            ' DataRowVersion.Original.
            rowaarr = dttTable.Select(Nothing, Nothing, DataViewRowState.Deleted)

            For intIndice = 0 To rowaarr.Length - 1

                strSql = vbCrLf + _
    "DELETE FROM LANBERIA_FE_Map_TipiDocumento " + vbCrLf + _
        "WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + " " + vbCrLf + _
             "    AND hh_tipork = " + CLN__STD.CStrSQL(rowaarr(intIndice)("hh_tipork", DataRowVersion.Original).ToString()) + " " + vbCrLf + _
             "    AND hh_tipobf = " & CLN__STD.NTSCInt(rowaarr(intIndice)("hh_tipobf", DataRowVersion.Original).ToString()) & " " + vbCrLf + _
             "    AND hh_tipo_doc_fe = " + CLN__STD.CStrSQL(rowaarr(intIndice)("hh_tipo_doc_fe", DataRowVersion.Original).ToString()) + " " + vbCrLf + _
             "    AND hh_dt_ini_val = " + CLN__STD.CDataSQL(CLN__STD.NTSCStr(rowaarr(intIndice)("hh_dt_ini_val", DataRowVersion.Original).ToString())) + " " + vbCrLf + _
             "    AND hh_dt_fine_val = " + CLN__STD.CDataSQL(CLN__STD.NTSCStr(rowaarr(intIndice)("hh_dt_fine_val", DataRowVersion.Original).ToString()))

                MyBase.Execute(strSql)
                ' Accepting a deleted row removes it from dttTable for good once its DELETE has
                ' run.
                rowaarr(intIndice).AcceptChanges()
            Next


            '---------
            'inseriamo righe aggiunte
            '---------

            bInUpdate = False
            ' bInUpdate stays False from here on, so the error handler reverts a row only when the
            ' failure happens in the delete pass.
            rowaarr = dttTable.Select(Nothing, Nothing, DataViewRowState.Added)

            ' The column list is built once from dttTable's schema, with the hh_ prefix passed to
            ' the base helper, and reused for every added row.
            strSql = "INSERT INTO LANBERIA_FE_Map_TipiDocumento " + MyBase.GetQueryInsertField(dttTable, "hh_", "")

            For intIndice = 0 To rowaarr.Length - 1

                ' The VALUES part is built per row by the base helper, using the same table and
                ' prefix as the column list so the two stay aligned.
                strInsertSQL_part2 = MyBase.GetQueryInsertValue(dttTable, rowaarr(intIndice), "hh_", "")
                MyBase.Execute(strSql + " VALUES " + strInsertSQL_part2)
                ' Accepting the row turns Added into Unchanged, so a later save does not insert it
                ' again.
                rowaarr(intIndice).AcceptChanges()
            Next

            '---------
            'aggiorniamo righe 
            '---------
            rowaarr = dttTable.Select(Nothing, Nothing, DataViewRowState.ModifiedCurrent)

            ' ModifiedCurrent returns rows edited since they were last accepted, with their
            ' current values.
            For intIndice = 0 To rowaarr.Length - 1

                ' SET uses the edited values. The WHERE clause below uses the original key values,
                ' so a row whose key columns were changed is still found under its old key.
                strSql = "UPDATE LANBERIA_FE_Map_TipiDocumento SET " + MyBase.GetQueryUpdate(dttTable, rowaarr(intIndice), "hh_", "")

                strSql += " WHERE codditt = " + CLN__STD.CStrSQL(strDitta) + vbCrLf + _
                        "                            AND hh_tipork = " + CLN__STD.CStrSQL(rowaarr(intIndice)("hh_tipork", DataRowVersion.Original)).ToString() + " " + vbCrLf + _
                     "                            AND hh_tipobf = " + CLN__STD.NTSCInt(rowaarr(intIndice)("hh_tipobf", DataRowVersion.Original)).ToString() + " " + vbCrLf + _
                     "                            AND hh_tipo_doc_fe = " + CLN__STD.CStrSQL(rowaarr(intIndice)("hh_tipo_doc_fe", DataRowVersion.Original)).ToString() + " " + vbCrLf + _
                     "                            AND hh_dt_ini_val = " + CLN__STD.CDataSQL(CLN__STD.NTSCStr(rowaarr(intIndice)("hh_dt_ini_val", DataRowVersion.Original)).ToString()) + "   " + _
                     "And hh_dt_fine_val = " + CLN__STD.CDataSQL(CLN__STD.NTSCDate(rowaarr(intIndice)("hh_dt_fine_val", DataRowVersion.Original)))

                ' If the original key no longer matches a stored row, the UPDATE changes nothing
                ' and the row is still accepted.
                MyBase.Execute(strSql)
                rowaarr(intIndice).AcceptChanges()
            Next

            ' Set only after all three passes finish. A caught error leaves the default False.
            SalvaTipoDoc = True

        Catch ex As Exception

            'in caso di errore esegui RejectChanges 
            'per fare in modo   andare riga col 1° errore
            Try
                ' intIndice still points at the failing deleted row. Rejecting it restores the row
                ' in dttTable, so the user sees it again. Rows already accepted stay as they are.
                If bInUpdate = True Then
                    rowaarr(intIndice).RejectChanges()
                End If
            Catch

            End Try

            ' The inner Try ensures that a failure while rejecting does not stop the original
            ' error from being reported here.
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Replaces dttOut with every column of the description rows for one document-type code. With
    ''' no match dttOut is an empty table, and the function still returns True.
    ''' </summary>
    Public Overridable Function GetAnaTipoDocFEByCod(ByVal strCodFipoDocFe As String,
                                                     ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try

            '----------------
            'GETDATA DI USCITA:
            '----------------
            strSQL = "select * from LANBERIA_FE_Map_D_TipiDocumento " & _
                          " WHERE TipoDocumento = " & CLN__STD.CStrSQL(strCodFipoDocFe)

            dttOut = MyBase.OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)

        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetAnaTipoDocFEByCod, for a single Natura code.
    ''' </summary>
    Public Overridable Function GetAnaNatureByCod(ByVal strCodNatura As String,
                                                  ByRef dttOut As DataTable) As Boolean
        Dim strSQL As String = ""
        Try

            '----------------
            'GETDATA DI USCITA:
            '----------------
            strSQL = "select * from LANBERIA_FE_Map_D_Natura " & _
                          " WHERE Natura = " & CLN__STD.CStrSQL(strCodNatura)

            dttOut = MyBase.OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)

        End Try
    End Function

    ''' <summary>
    ''' Reads the parameter stored with hh_anno 0 and hh_codice dataIniImportConfigTipiDoc for the
    ''' company. The value is returned as text from hh_valore. With no such row the out parameter is
    ''' left unchanged, and the function still returns True.
    ''' </summary>
    Public Overridable Function GetParamDataIniImportConfigTipiDoc(ByVal strCodditt As String,
                                                                   ByRef strDataIniImportConfigTipiDoc As String) As Boolean
        Dim strSQL As String = ""
        Dim dttOut As New DataTable
        Try

            '----------------
            'GETDATA DI USCITA:
            '----------------
            strSQL = "select * from LANBERIA_FE_Parametri p" & _
                          " where p.codditt = " & CLN__STD.CStrSQL(strCodditt) & _
                                " and hh_anno = 0" & _
                                " and hh_codice = 'dataIniImportConfigTipiDoc' "

            dttOut = MyBase.OpenRecordset(strSQL)
            If Not dttOut Is Nothing Then
                If dttOut.Rows.Count > 0 Then
                    ' The value is copied to a string before the Finally block disposes the table
                    ' it came from.
                    strDataIniImportConfigTipiDoc = dttOut.Rows(0).Item("hh_valore").ToString()
                End If
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        Finally
            ' dttOut was reassigned to OpenRecordset's result, so that result is the table cleared
            ' and disposed here.
            dttOut.Clear()
            dttOut.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Creates company-specific document-type mappings from stock documents (testmag) dated between
    ''' the two search dates. Each document's tm_tipork must have a generic mapping (hh_tipobf 0)
    ''' valid on strDataIniVal. The new row copies that mapping's hh_tipo_doc_fe for the document's
    ''' tm_tipobf, valid from strDataIniVal to a fixed far end date. For example, documents of kind
    ''' A with tm_tipobf 3 and 7, plus a valid generic row (A, 0, X), add (A, 3, X) and (A, 7, X).
    ''' </summary>
    Public Overridable Function ImportTipiDoc(ByVal strDitta As String,
                                              ByVal strDataIniRicerca As String,
                                              ByVal strDataFineRicerca As String,
                                              ByVal strDataIniVal As String) As Boolean
        Dim strSQL As String = ""
        Try

            ' DISTINCT merges documents with the same kind and subtype into one row. NOT EXISTS
            ' skips any combination that already has a mapping valid on strDataIniVal. That
            ' includes tm_tipobf 0, which always matches the generic row itself.
            strSQL = "INSERT INTO LANBERIA_FE_Map_TipiDocumento (codditt, hh_tipork, hh_tipobf, hh_tipo_doc_fe, hh_dt_ini_val, hh_dt_fine_val)
SELECT distinct tm.codditt, tm.tm_tipork, tm.tm_tipobf, td.hh_tipo_doc_fe, " + CLN__STD.CDataSQL(strDataIniVal) + ", '2099-12-31'
FROM            testmag AS tm INNER JOIN
                         LANBERIA_FE_Map_TipiDocumento AS td ON tm.codditt = td.codditt AND tm.tm_tipork = td.hh_tipork
WHERE tm.codditt = " + CLN__STD.CStrSQL(strDitta) + " and td.hh_tipobf = 0 AND ( " + CLN__STD.CDataSQL(strDataIniVal) + " BETWEEN td.hh_dt_ini_val AND td.hh_dt_fine_val) AND 
    (tm.tm_datdoc BETWEEN " + CLN__STD.CDataSQL(strDataIniRicerca) + " AND " + CLN__STD.CDataSQL(strDataFineRicerca) + ")
and not exists (
	select 1 from LANBERIA_FE_Map_TipiDocumento tdd 
	where	tm.codditt = tdd.codditt and 
		tm.tm_tipork = tdd.hh_tipork and 
		tm.tm_tipobf = tdd.hh_tipobf and 
		td.hh_tipo_doc_fe = tdd.hh_tipo_doc_fe and 
		 " + CLN__STD.CDataSQL(strDataIniVal) + " BETWEEN tdd.hh_dt_ini_val AND tdd.hh_dt_fine_val
		
)"

            ' The whole import is a single INSERT ... SELECT statement, so it either adds every
            ' qualifying row or fails with False.
            MyBase.Execute(strSQL)
            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)

        End Try
    End Function

#End Region

End Class

' Reads electronic invoices stored in the LANBERIA_* tables and links them to supplier orders in
' testord/movord. GetXmlInfo_DatiConsolle finds the invoice by its file name and SDI id and
' returns its ie_Id_DatiGenerali key (IdDG), which the header, VAT, payment and line readers then
' take. GetQrySchema supplies per-supplier matching flags. CercaAccoppiamentiXmlTestata uses them
' to pair the invoice's order references with order headers, and CercaAccoppiamentiXmlCorpo then
' pairs the invoice lines with rows of those orders. After an exception each method calls GestErr;
' without an explicit Return it then yields its type's default, False or Nothing.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP

''' <summary>
''' Every method is Overridable, so a derived class can replace one query without touching the
''' others.
''' </summary>
Public Class CLDQQFEIM
    Inherits CLD__BASE


    ''' <summary>
    ''' Counts the order references attached to one invoice, found by its trimmed file name and SDI
    ''' id. NumOrdini is set to 0 before the query, so the caller sees 0 both when there are no
    ''' references and when the query throws. strErrore is never written here.
    ''' </summary>
    Public Overridable Function GetXmlIfo_Ordini_NumOrdiniFatt(XmlName As String, _
                                                    XmlIdSdi As String, _
                                                    ByRef NumOrdini As Integer, _
                                                    ByRef strErrore As String) As Boolean


        Dim strSQL As String = ""

        'lettura del numero degli ordini riferiti alla fattura
        NumOrdini = 0

        Try
            ' The INNER JOIN drops invoices that have no orders. COUNT without GROUP BY returns
            ' exactly one row, holding 0 when nothing matches; for example, an invoice with two
            ' DatiOrdineAcq entries gives NumOrdineFatt = 2.
            strSQL = "SELECT COUNT(1) as NumOrdineFatt" & vbNewLine &
                     "FROM LANBERIA_FEPA_Fatture FEPA " & vbNewLine &
                     "INNER Join LANBERIA_FE_DatiOrdineAcq " & vbNewLine &
                     "ON FEPA.ie_Id_DatiGenerali = LANBERIA_FE_DatiOrdineAcq.ID_DatiGenerali " & vbNewLine &
                     "WHERE " & vbNewLine &
                     "   FEPA.ie_nome_fattura=" & CStrSQL(XmlName.Trim) & " " & vbNewLine &
                     "	AND FEPA.ie_id_sdi = " & CStrSQL(XmlIdSdi)

            Dim dttRec1 As DataTable = OpenRecordset(strSQL)

            ' With the single COUNT row this test always passes, so the value is always copied.
            If dttRec1.Rows.Count > 0 Then
                NumOrdini = NTSCInt(dttRec1.Rows(0)("NumOrdineFatt"))
            End If
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Returns one row per order reference of the invoice. It adds a '[No Rif.]' row with
    ''' XmlOrdineId 0 when some invoice lines belong to no order. XmlOrdineId is the key that
    ''' GetXmlInfo_Ordini_R and GetXmlIfo_Ordini_Totali filter on; in GetXmlInfo_Ordini_R, 0 selects
    ''' the lines that no order claims.
    ''' </summary>
    Public Overridable Function GetXmlInfo_Ordini_T(XmlName As String, _
                                                    XmlIdSdi As String, _
                                                    IdDG As Integer, _
                                                    ByRef dttOut As DataTable, _
                                                    ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""
        Dim strSQL1 As String = ""

        Try

            ' The first part's LEFT OUTER JOIN gives one row per DatiOrdineAcq entry. When the
            ' invoice has none, it gives a single row with the fallback values: id 0, '[No Rif.]'
            ' and 01-01-1900. XmlOrdine_TotDoc is always the constant 0.
            strSQL = "select FEPA.ie_nome_fattura,FEPA.ie_id_sdi 	,FEPA.ie_dataScarico, FEPA.ie_ragSoc, FEPA.ie_contoBus 	" & _
",FEPA.ie_tipoDoc, FEPA.ie_numDoc as XmlFattNumDoc, FEPA.ie_dataDoc as XmlFattDatDoc 	" & _
",FEPA.ie_Id_DatiGenerali 	" & _
",isnull(LANBERIA_FE_DatiOrdineAcq.ID_DatiOrdineAcquisto,0) as XmlOrdineId   " & _
",IsNull(LANBERIA_FE_DatiOrdineAcq.[IdDocumento],'[No Rif.]') as XmlOrdine_NumDoc   " & _
",IsnUll(LANBERIA_FE_DatiOrdineAcq.[Data] ,'01-01-1900') as XmlOrdine_DatDoc " & _
", 0 as XmlOrdine_TotDoc   " & _
"FROM 	LANBERIA_FEPA_Fatture AS FEPA LEFT OUTER JOIN  " & _
"LANBERIA_FE_DatiOrdineAcq    " & _
"on FEPA.ie_Id_DatiGenerali = LANBERIA_FE_DatiOrdineAcq.ID_DatiGenerali 	" & _
"WHERE   FEPA.ie_nome_fattura=" & CStrSQL(XmlName.Trim) & _
"	and FEPA.ie_id_sdi = " & CStrSQL(XmlIdSdi.Trim)

            strSQL1 = " select distinct          " & _
"FEPA.ie_nome_fattura,FEPA.ie_id_sdi 	" & _
",FEPA.ie_dataScarico, FEPA.ie_ragSoc, FEPA.ie_contoBus 	" & _
",          FEPA.ie_tipoDoc, FEPA.ie_numDoc as XmlFattNumDoc, FEPA.ie_dataDoc as XmlFattDatDoc 	" & _
",FEPA.ie_Id_DatiGenerali 	         " & _
", 0  as XmlOrdineId " & _
", '[No Rif.]' as XmlOrdine_NumDoc   " & _
",'01-01-1900' as XmlOrdine_DatDoc " & _
", 0 as XmlOrdine_TotDoc    " & _
"from LANBERIA_FE_DettLinee inner join " & _
"LANBERIA_FEPA_Fatture AS FEPA           " & _
"on FEPA.ie_Id_DatiGenerali=LANBERIA_FE_DettLinee.ID_DatiGenerali  " & _
"where   FEPA.ie_nome_fattura=" & CStrSQL(XmlName.Trim) & _
"	     and FEPA.ie_id_sdi = " & CStrSQL(XmlIdSdi.Trim) & _
"         and NumeroLinea not in                       " & _
"(                       " & _
"Select  RiferimentoNumeroLinea from LANBERIA_FE_DatiOrdineAcq                       " & _
"inner Join LANBERIA_FE_RifNuLinOrdAcq                        " & _
"On LANBERIA_FE_DatiOrdineAcq.ID_DatiGenerali=LANBERIA_FE_RifNuLinOrdAcq.ID_DatiGenerali                       " & _
"And LANBERIA_FE_DatiOrdineAcq.ID_DatiOrdineAcquisto=LANBERIA_FE_RifNuLinOrdAcq.ID_DatiOrdineAcquisto                       " & _
"where LANBERIA_FE_DatiOrdineAcq.ID_DatiGenerali = FEPA.ie_Id_DatiGenerali                       " & _
") "

            ' UNION removes rows that come out identical from both parts, so a fallback row
            ' produced by both parts appears once. The outer query sorts the combined set by
            ' supplier account, download date and invoice number.
            strSQL = "select distinct * from (" & strSQL & "union " & strSQL1 & "  )f ORDER BY f.ie_contoBus, f.ie_dataScarico, f.XmlFattNumDoc"

            ' dttOut receives a new table; the table the caller passed in is not filled.
            dttOut = OpenRecordset(strSQL)
            Return True
 
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Finds the console row of the invoice by trimmed name and SDI id and returns it, setting IdDG
    ''' and XmlNumDoc for the IdDG-based readers below. Exactly one row must match.
    ''' </summary>
    Public Overridable Function GetXmlInfo_DatiConsolle(XmlName As String, XmlIdSdi As String, ByRef IdDG As Integer, ByRef XmlNumDoc As String, ByRef dttOut As DataTable, ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""

        Try
            ' IdDG is reset first, so every failure path leaves 0 rather than the id of an earlier
            ' invoice.
            IdDG = 0

            ' The caller's existing table is emptied before the reference is replaced, so if the
            ' query throws, the caller holds an empty table instead of the previous invoice's
            ' rows.
            If Not dttOut Is Nothing Then dttOut.Rows.Clear()
            ' XmlFattTipoDoc joins the type code and its description with a space, and Ltrim drops
            ' the leading space when the code is missing. schemadesc is filled only when a
            ' same-company AnagraExt row for the supplier carries a schema code above 0; for
            ' example, schema 3 described as 'Differite' gives 'Differite  (3)', otherwise ''.
            ' Each such AnagraExt row repeats the invoice row, and the single-row check below
            ' rejects the repeats.
            strSQL = "SELECT " & vbNewLine & _
                     "  FEPA.* " & vbNewLine & _
                     " ,Ltrim(IsNull(TipiDoc.TipoDocumento,'') + ' ' + IsNull(TipiDoc.Descrizione,'')) as XmlFattTipoDoc " & vbNewLine & _
                     " ,CASE " & vbNewLine & _
                     "   WHEN (isnull( [LANBERIA_FEPA_SchemiFattureDifferite].tb_codschema,0)>0) THEN  " & vbNewLine & _
                     "       isnull([LANBERIA_FEPA_SchemiFattureDifferite].tb_desschema,'') +'  ('+CONVERT(varchar(10),[LANBERIA_FEPA_SchemiFattureDifferite].tb_codschema) +')' " & vbNewLine & _
                     "   ELSE '' " & vbNewLine & _
                     "   End As schemadesc " & vbNewLine & _
                     "FROM " & vbNewLine & _
                     "  LANBERIA_FEPA_Fatture FEPA " & vbNewLine & _
                     "LEFT JOIN " & vbNewLine & _
                     "  LANBERIA_FE_Map_D_TipiDocumento TipiDoc " & vbNewLine & _
                     "ON " & vbNewLine & _
                     "  FEPA.ie_tipoDoc=TipiDoc.TipoDocumento " & vbNewLine & _
                     "  Left Join [dbo].[LANBERIA_FE_AnagraExt] " & vbNewLine & _
                     "   On FEPA.ie_contoBus=LANBERIA_FE_AnagraExt.hh_conto " & vbNewLine & _
                     "   And FEPA.codditt=LANBERIA_FE_AnagraExt.codditt" & vbNewLine & _
                     "   And isnull( LANBERIA_FE_AnagraExt.hh_codschema,0)>0" & vbNewLine & _
                     " LEFT JOIN [dbo].[LANBERIA_FEPA_SchemiFattureDifferite] " & vbNewLine & _
                     " On    [LANBERIA_FEPA_SchemiFattureDifferite].tb_codschema=LANBERIA_FE_AnagraExt.hh_codschema " & vbNewLine & _
                     "    And [LANBERIA_FEPA_SchemiFattureDifferite].codditt=LANBERIA_FE_AnagraExt.codditt" & vbNewLine & _
                     "    And isnull( [LANBERIA_FEPA_SchemiFattureDifferite].tb_codschema,0)>0 " & vbNewLine & _
                     "WHERE " & vbNewLine & _
                     "  ie_nome_fattura = " & CStrSQL(XmlName.Trim) & " " & vbNewLine & _
                     "  and ie_id_sdi = " & CStrSQL(XmlIdSdi.Trim)

            dttOut = OpenRecordset(strSQL)

            ' Zero rows and duplicates are both rejected. For example, two console rows with the
            ' same name and SDI id make strErrore report 2 references, and the method returns
            ' False with IdDG left at 0.
            If dttOut.Rows.Count = 1 Then
                IdDG = NTSCInt(dttOut.Rows(0)("ie_Id_DatiGenerali"))
                ' DataTable column lookup ignores case when the name is unambiguous, so this reads
                ' the ie_numDoc column returned by FEPA.*.
                XmlNumDoc = NTSCStr(dttOut.Rows(0)("ie_NumDoc"))
            Else
                strErrore = "Anomalia : Rintracciati nella consolle FE " & dttOut.Rows.Count.ToString & " riferimenti alla fattura " & XmlName
                Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Loads the LANBERIA_FE_Header row for IdDG. Like GetXmlInfo_DatiDoc, it treats any row count
    ''' other than one as an anomaly and writes the count and id into strErrore. IdDG is an Integer,
    ''' so it is inserted into the SQL as a plain number.
    ''' </summary>
    Public Overridable Function GetXmlInfo_Header(IdDG As Integer, _
                                                  ByRef dttOut As DataTable, _
                                                  ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * " & vbNewLine & _
                     "FROM LANBERIA_FE_Header " & vbNewLine & _
                     " WHERE ID_DatiGenerali = " & IdDG
            dttOut = OpenRecordset(strSQL)

            If dttOut.Rows.Count <> 1 Then
                strErrore = "Anomalia : Rintracciati nella consolle FE " & dttOut.Rows.Count.ToString & " riferimenti alla fattura con Id:" & IdDG.ToString
                Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Follows the same single-row rule as GetXmlInfo_Header, against LANBERIA_FE_DatiGenerali.
    ''' </summary>
    Public Overridable Function GetXmlInfo_DatiDoc(IdDG As Integer, _
                                                  ByRef dttOut As DataTable, _
                                                  ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""

        Try
            strSQL = "SELECT * FROM LANBERIA_FE_DatiGenerali " & vbNewLine & _
                     " WHERE ID_DatiGenerali = " & IdDG
            dttOut = OpenRecordset(strSQL)

            If dttOut.Rows.Count <> 1 Then
                strErrore = "Anomalia : Rintracciati nella consolle FE " & dttOut.Rows.Count.ToString & "riferimenti alla fattura con Id:" & IdDG.ToString
                Return False
            End If

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' Lists the invoice's VAT summary rows: rate, nature label, taxable amount, tax and legal
    ''' reference. An empty result still returns True.
    ''' </summary>
    Public Overridable Function GetXmlInfo_CastIvaFatt(IdDG As Integer, _
                                                       ByRef dttOut As DataTable, _
                                                       ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""
        Try
            ' The nature label is code + '-' + description. A missing code with a known
            ' description gives '-Description', and both missing give '-'. Sorting is by summary
            ' id first, so rate and label only order rows that share an id.
            strSQL = "SELECT " & vbNewLine & _
                        "  ID_DatiRiepilogo as XmlFattCastIvaId " & vbNewLine & _
"  ,AliquotaIVA as XmlFattCastIvaAliq " & vbNewLine & _
            "	,Ltrim(IsNull(DR.Natura,'') + '-' + IsNull(NAT.Descrizione,'')) as XmlFattCastIvaNatura " & vbNewLine & _
            "  ,ImponibileImporto as XmlFattCastIvaImponibile " & vbNewLine & _
            "  ,Imposta as XmlFattCastIvaImposta " & vbNewLine & _
            "  ,RiferimentoNormativo as XmlFattCastIvaRifNor " & vbNewLine & _
            "FROM LANBERIA_FE_DatiRiepilogo DR " & vbNewLine & _
            "LEFT JOIN " & vbNewLine & _
            "   LANBERIA_FE_Map_D_Natura NAT " & vbNewLine & _
            "ON " & vbNewLine & _
            "	DR.Natura=NAT.Natura " & vbNewLine & _
                "WHERE ID_DatiGenerali = " & IdDG & " " & vbNewLine & _
                "ORDER BY " & vbNewLine & _
                  "  ID_DatiRiepilogo,DR.AliquotaIVA DESC ,XmlFattCastIvaNatura "

            dttOut = OpenRecordset(strSQL)
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Totals the taxable amount and tax over the same summary rows; for example, rows of 100/22
    ''' and 50/5 give one row, 150/27. Because of GROUP BY, an IdDG with no summary rows yields an
    ''' empty table, not a row of zeros or NULLs.
    ''' </summary>
    Public Overridable Function GetXmlInfo_TotIvaFatt(IdDG As Integer, _
                                                      ByRef dttOut As DataTable, _
                                                      ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "SELECT " & vbNewLine & _
                     "  ID_DatiGenerali as XmlFattIdDg " & vbNewLine & _
                     "  ,Sum(ImponibileImporto) as XmlFattTotIvaImponibile " & vbNewLine & _
                     "  ,Sum(Imposta) as XmlFattTotIvaImposta " & vbNewLine & _
                     "FROM LANBERIA_FE_DatiRiepilogo " & vbNewLine & _
                     "WHERE ID_DatiGenerali = " & IdDG & " " & vbNewLine & _
                     "GROUP BY ID_DatiGenerali"
            dttOut = OpenRecordset(strSQL)
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Lists the payment conditions with their detail rows. The LEFT JOIN keeps a condition with no
    ''' detail as one row whose DP columns are NULL. XmlFattScadModPag is then NULL as well, because
    ''' + with a NULL operand gives NULL under SQL Server's default setting. XmlFattScadCondPag
    ''' falls back to the code plus a space when only its description is missing.
    ''' </summary>
    Public Overridable Function GetXmlIfo_Scaden(IdDG As Integer, _
                                                 ByRef dttOut As DataTable, _
                                                 ByRef strErrore As String) As Boolean

        Dim strSQL As String = ""
        Try
            strSQL = "SELECT  " & _
                     " CP.ID_DatiGenerali " & vbNewLine & _
                     "  ,CP.ID_DatiPagamento as XmlFattScadId " & vbNewLine & _
                     "  ,(CP.CondizioniPagamento + ' ' + isnull(CPDesc.Descrizione,'')) as XmlFattScadCondPag " & vbNewLine & _
                     "  ,(DP.ModalitaPagamento + ' ' + isnull(DPDesc.Descrizione,'')) as XmlFattScadModPag " & vbNewLine & _
                     "  ,DP.CodicePagamento as XmlFattScadCodPag " & vbNewLine & _
                     "  ,DP.DataScadenzaPagamento as XmlFattScadDataScad " & vbNewLine & _
                     "  ,DP.ImportoPagamento as XmlFattScadImporto " & vbNewLine & _
                     "  ,DP.Beneficiario XmlFattScadBeneficiario" & vbNewLine & _
                     "  ,DP.IstitutoFinanziario as XmlFattScadIstFin " & vbNewLine & _
                     "  ,DP.IBAN as XmlFattScadIBAN " & vbNewLine & _
                     "FROM " & vbNewLine & _
                     "  [LANBERIA_FE_DatiPagamento] CP " & vbNewLine & _
                     "LEFT JOIN " & vbNewLine & _
                     "  [LANBERIA_FE_DettPagamento] DP " & vbNewLine & _
                     "ON CP.ID_DatiGenerali =DP.ID_DatiGenerali AND CP.ID_DatiPagamento=DP.ID_DatiPagamento " & vbNewLine & _
                     "LEFT JOIN [LANBERIA_FE_Map_D_CondizioniPagamento] CPDesc ON CP.CondizioniPagamento = CPDESC.CondizionePagamento " & vbNewLine & _
                     "LEFT JOIN [LANBERIA_FE_Map_D_ModalitaPagamento] DPDesc ON DP.ModalitaPagamento  = DPDesc.ModalitaPagamento " & vbNewLine & _
                     "WHERE CP.ID_DatiGenerali = " & IdDG

            dttOut = OpenRecordset(strSQL)
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ' Leggo il corpo della fattura elettronica PA: righe dell'ordine indicato o, senza ordine, righe non riferite agli ordini
    Public Overridable Function GetXmlInfo_Ordini_R(XmlName As String, XmlIdSdi As String, IdDG As Integer, XmlOrdineId As Integer, ByRef dttOut As DataTable, ByRef strErrore As String) As Boolean
        ' IdDG must be the ie_Id_DatiGenerali of the invoice named by XmlName and XmlIdSdi, as
        ' returned by GetXmlInfo_DatiConsolle. The name and SDI id filter the lines, while IdDG
        ' feeds the article function and, when no order is given, the exclusion list.
        Dim strSQL As String = ""
        Try
            ' This select list is shared by both modes. The article code comes from the table
            ' function and the discount text from the sc derived table; a missing code or discount
            ' becomes '' through isnull.
            strSQL = " Select " & _
               "LANBERIA_FE_DettLinee.ID_DatiGenerali,LANBERIA_FE_DettLinee.ID_DettaglioLinee       " & _
",LANBERIA_FE_DettLinee.NumeroLinea as XmlOrdineRNumLinea,  " & _
"feArt.XmlOrdineRArtCod     ,LANBERIA_FE_DettLinee.Descrizione as XmlOrdineRArtDes             	" & _
",LANBERIA_FE_DettLinee.Quantita as XmlOrdineRQta     " & _
",LANBERIA_FE_DettLinee.UnitaMisura as XmlOrdineRUnMis       " & _
",LANBERIA_FE_DettLinee.PrezzoUnitario as XmlOrdineRPrezzo           	" & _
",LANBERIA_FE_DettLinee.PrezzoTotale as XmlOrdineRValRiga  	   " & _
",LANBERIA_FE_DettLinee.AliquotaIVA as XmlOrdineRAliqIva            	" & _
",Ltrim(IsNull(LANBERIA_FE_DettLinee.Natura,'') + '-' + IsNull(LANBERIA_FE_Map_D_Natura.Descrizione,'')) as XmlOrdineRNaturaEse       " & _
",isnull(feArt.xmlCodiceValore   ,'') as xx_xml_codicevalore " & _
",isnull(sc.[sc_mg ],'') as xml_sconto    "
            ' With an order id, the lines are reached through LANBERIA_FE_RifNuLinOrdAcq, so only
            ' lines that the order lists by RiferimentoNumeroLinea come back. The order table is
            ' joined so that the filter added further down can name it.
            If XmlOrdineId > 0 Then
                strSQL = strSQL & " From LANBERIA_FE_RifNuLinOrdAcq " & _
"inner Join LANBERIA_FE_DettLinee        " & _
"On   LANBERIA_FE_DettLinee.ID_DatiGenerali = LANBERIA_FE_RifNuLinOrdAcq.ID_DatiGenerali      " & _
"And  LANBERIA_FE_DettLinee.NumeroLinea=LANBERIA_FE_RifNuLinOrdAcq.RiferimentoNumeroLinea " & _
"inner Join			LANBERIA_FE_DatiOrdineAcq     " & _
"On         LANBERIA_FE_DatiOrdineAcq.ID_DatiGenerali = LANBERIA_FE_RifNuLinOrdAcq.ID_DatiGenerali   	" & _
"And  LANBERIA_FE_DatiOrdineAcq.ID_DatiOrdineAcquisto=LANBERIA_FE_RifNuLinOrdAcq.ID_DatiOrdineAcquisto"
            Else
                ' Without an order id, the query starts from all invoice lines, and the NOT IN
                ' clause added further down removes the lines that any order claims.
                strSQL = strSQL & " From  LANBERIA_FE_DettLinee  "
            End If
            ' The table function receives IdDG and the order id. It is INNER JOINed on both the
            ' invoice key and ID_DettaglioLinee, so any line for which it returns no row is left
            ' out.
            strSQL = strSQL & " inner Join [Fnc_LANBERIA_FE_ARTICOLO_XML](" & IdDG & "," & XmlOrdineId & ") as feArt     " & _
"On feArt.ID_DatiGenerali=LANBERIA_FE_DettLinee.ID_DatiGenerali"
            If XmlOrdineId > 0 Then
                strSQL = strSQL & "	And feArt.ID_DettaglioLinee=LANBERIA_FE_DettLinee.ID_DettaglioLinee"
            Else
                strSQL = strSQL & "	And feArt.ID_DettaglioLinee=LANBERIA_FE_DettLinee.ID_DettaglioLinee"
            End If
            ' The sc derived table builds one discount string per invoice line with FOR XML
            ' PATH(''), which concatenates the rows' text with no separator. Each
            ' LANBERIA_FE_ScontoMaggRighe row adds '[' + tipo + ']' + percentage + '%  '; for
            ' example, rows of type SC and MG whose percentages cast to '10' and '5' give '[SC]10%
            ' [MG]5%  '. DISTINCT keeps one row per line, so the LEFT JOIN does not multiply the
            ' lines.
            strSQL = strSQL &
"	inner Join  " & _
"LANBERIA_FEPA_Fatture    " & _
"On LANBERIA_FEPA_Fatture.ie_Id_DatiGenerali=LANBERIA_FE_DettLinee.ID_DatiGenerali   " & _
"Left OUTER  JOIN           " & _
"LANBERIA_FE_Map_D_Natura   " & _
"On  LANBERIA_FE_DettLinee.Natura = LANBERIA_FE_Map_D_Natura.Natura   Left OUTER  JOIN (   " & _
"Select  ID_DettaglioLinee,ID_DatiGenerali, [sc_mg ]         " & _
"FROM      " & _
"(          " & _
"Select  DISTINCT ST2.ID_DettaglioLinee,st2.ID_DatiGenerali,               " & _
"(                  " & _
"Select '['+ ST1.tipo + ']'+                       " & _
"CAST(ST1.Percentuale As varchar(10)) 				   				+'%  ' AS [text()]                  " & _
"From dbo.LANBERIA_FE_ScontoMaggRighe ST1                  " & _
"Where ST1.ID_DettaglioLinee = ST2.ID_DettaglioLinee   				" & _
"And ST1.ID_DatiGenerali=ST2.ID_DatiGenerali                   " & _
"ORDER BY ST1.ID_DettaglioLinee                   " & _
"For Xml PATH ('')              " & _
") [sc_mg ]           " & _
"From dbo.LANBERIA_FE_ScontoMaggRighe ST2      " & _
") [Main]) sc   	" & _
"On sc.ID_DatiGenerali=LANBERIA_FE_DettLinee.ID_DatiGenerali   	" & _
"And sc.ID_DettaglioLinee=LANBERIA_FE_DettLinee.ID_DettaglioLinee   " & _
"where   LANBERIA_FEPA_Fatture.ie_nome_fattura =" & CStrSQL(XmlName.Trim) & _
"          And LANBERIA_FEPA_Fatture.ie_id_sdi = " & CStrSQL(XmlIdSdi)

            If XmlOrdineId > 0 Then
                strSQL = strSQL & " And LANBERIA_FE_DatiOrdineAcq.ID_DatiOrdineAcquisto=	" & XmlOrdineId
            Else
                strSQL = strSQL & "   and LANBERIA_FE_DettLinee.numerolinea not in " & vbNewLine & _
                         "                            (select  RiferimentoNumeroLinea from LANBERIA_FE_DatiOrdineAcq  " & vbNewLine & _
                         "                                                             inner Join LANBERIA_FE_RifNuLinOrdAcq  " & vbNewLine & _
                         "                                                             On LANBERIA_FE_DatiOrdineAcq.ID_DatiGenerali=LANBERIA_FE_RifNuLinOrdAcq.ID_DatiGenerali " & vbNewLine & _
                         "                                                             And LANBERIA_FE_DatiOrdineAcq.ID_DatiOrdineAcquisto=LANBERIA_FE_RifNuLinOrdAcq.ID_DatiOrdineAcquisto " & vbNewLine & _
                         "                                                             where LANBERIA_FE_DatiOrdineAcq.ID_DatiGenerali = " & IdDG & ")"
            End If

            strSQL = strSQL & _
"	          ORDER BY                 " & _
"LANBERIA_FE_DettLinee.NumeroLinea"

            ' Rows come back in invoice line order, with the article columns named XmlOrdineR* and
            ' the code and discount columns named xx_xml_codicevalore and xml_sconto.
            dttOut = OpenRecordset(strSQL)
            Return True
 
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function
    ''' <summary>
    ''' Groups the lines referenced by one order by VAT rate and nature label, sums PrezzoTotale and
    ''' puts the highest rate first. For example, lines at 22% for 100 and 50 and one at 10% for 30
    ''' give two rows: 22% with 150, then 10% with 30. The invoice is chosen by IdDG and the order
    ''' by XmlOrdineId.
    ''' </summary>
    Public Overridable Function GetXmlIfo_Ordini_Totali(XmlName As String, XmlIdSdi As String, IdDG As Integer, XmlOrdineId As Integer, ByRef dttOut As DataTable, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""
        Try
            ' The GROUP BY repeats the whole label expression because SQL Server does not accept a
            ' column alias there. ORDER BY does accept it, so it can use XmlOrdiniCastIvaNatura.
            strSQL = "SELECT    DettLin.ID_DatiGenerali    ,DettLin.AliquotaIVA as XmlOrdiniCastIvaAliq " & vbNewLine & _
                     "                                ,Ltrim(IsNull(DettLin.Natura,'') + '-' + IsNull(LANBERIA_FE_Map_D_Natura.Descrizione,'')) as XmlOrdiniCastIvaNatura " & vbNewLine & _
                     "                                ,SUM(DettLin.PrezzoTotale) as XmlOrdiniCastIvaImponibile    " & vbNewLine & _
                     "                      FROM      LANBERIA_FE_RifNuLinOrdAcq 				inner join LANBERIA_FE_DettLinee  DettLin" & vbNewLine & _
"    					on 	    DettLin.ID_DatiGenerali = LANBERIA_FE_RifNuLinOrdAcq.ID_DatiGenerali" & vbNewLine & _
"						        and  DettLin.NumeroLinea=LANBERIA_FE_RifNuLinOrdAcq.RiferimentoNumeroLinea" & vbNewLine & _
"				                inner join			LANBERIA_FE_DatiOrdineAcq" & vbNewLine & _
"				        on		LANBERIA_FE_DatiOrdineAcq.ID_DatiGenerali = LANBERIA_FE_RifNuLinOrdAcq.ID_DatiGenerali" & vbNewLine & _
"						and     LANBERIA_FE_DatiOrdineAcq.ID_DatiOrdineAcquisto=LANBERIA_FE_RifNuLinOrdAcq.ID_DatiOrdineAcquisto" & vbNewLine & _
"						        left outer  JOIN 						LANBERIA_FE_Map_D_Natura " & vbNewLine & _
"    		            ON    	DettLin.Natura=LANBERIA_FE_Map_D_Natura.Natura" & _
                     " WHERE DettLin.ID_DatiGenerali=" & IdDG & " AND LANBERIA_FE_DatiOrdineAcq.ID_DatiOrdineAcquisto = " & XmlOrdineId & _
                        " GROUP BY    DettLin.ID_DatiGenerali,DettLin.AliquotaIVA,Ltrim(IsNull(DettLin.Natura,'') + '-' + IsNull(LANBERIA_FE_Map_D_Natura.Descrizione,''))" & _
                        "   ORDER BY 	DettLin.AliquotaIVA DESC ,XmlOrdiniCastIvaNatura "


            dttOut = OpenRecordset(strSQL)
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Fills dsOut, under the table name MOVORD, with order rows. The rows are selected by the
    ''' caller's strQuery, the company and the optional filters, using the select list and joins
    ''' built by GeneraCorpoQueryOrdForn.
    ''' </summary>
    Public Overridable Function GetCorpoOrdForn(ByVal strDitta As String, _
                                      ByVal strTipork As String, _
                                      ByVal bModTCO As Boolean, _
                                      ByVal lCommeca As Integer, _
                                      ByVal nApprovvig As Integer, _
                                      ByVal bConfermato As Boolean, _
                                      ByVal strQuery As String, _
                                      ByVal strCodart As String, _
                                      ByVal nFase As Integer, _
                                      ByRef dsOut As DataSet, _
                                      ByVal bNoFigliKit As Boolean) As Boolean

        Dim strSQL As String = ""
        Dim bNonApplicareFiltroFase As Boolean = False
        Dim bIncludiPrevSuPrecOrdini As Boolean = False

        Try

            ' Two settings change the filters. A non-zero NonApplicareFiltroFaseArticolo drops the
            ' phase filter even when an article is given. IncludiPrevSuPrecOrdini, read per
            ' company, decides whether rows with td_tipork 'Q' stay in.
            bNonApplicareFiltroFase = (Val(GetSettingBus("BSORHLMO", "Opzioni", ".", "NonApplicareFiltroFaseArticolo", "0", " ", "0")) <> 0)
            bIncludiPrevSuPrecOrdini = GetSettingBusDitt(strDitta, "BSORGSOR", "OPZIONI", ".", "IncludiPrevSuPrecOrdini", "0", " ", "0")

            ZoomArtiAggWhereAgenteLimiti(strDitta, strQuery)

            '-----Cerco gli ordini per l'articolo
            strSQL = "SELECT " & GeneraCorpoQueryOrdForn(bModTCO, strTipork) & " WHERE " & strQuery & "   AND testord.codditt = " & CStrSQL(strDitta)
            ' The phase filter applies only when an article code is given, and a negative nFase
            ' turns it off; for example, article 'X' with nFase -1 filters on the article alone.
            If strCodart.Trim <> "" Then
                strSQL = strSQL & " AND mo_codart = " & CStrSQL(strCodart)
                If (Not bNonApplicareFiltroFase And nFase >= 0) Then
                    strSQL = strSQL & " AND mo_fase = " & nFase.ToString
                End If
            End If

            ' For both the job order and the procurement code, 0 means no filter.
            If lCommeca <> 0 Then
                strSQL = strSQL & " AND mo_commeca = " & lCommeca.ToString
            End If

            If nApprovvig <> 0 Then
                strSQL = strSQL & " AND ar_codappr = " & nApprovvig.ToString
            End If

            If bConfermato Then
                strSQL = strSQL & " AND mo_confermato = 'S'"
            End If
            If Not bIncludiPrevSuPrecOrdini Then
                strSQL = strSQL & " AND td_tipork <> 'Q' "
            End If
            If bNoFigliKit Then
                strSQL = strSQL & " AND mo_ktriga = 0 "
            End If

            ' Rows are sorted by delivery date, article, phase and order key. The delivery date
            ' key is removed again below for movmag and movprb.
            strSQL = strSQL & " ORDER BY movord.mo_datcons, movord.mo_codart, movord.mo_fase, " & _
                       "         movord.mo_tipork, movord.mo_anno, movord.mo_serie, movord.mo_numord"

            ' When the assembled text names movmag or movprb anywhere, including inside strQuery,
            ' it is rewritten as text for those tables. The delivery-date sort key is removed
            ' first, because once movord is renamed that text no longer exists. String.Replace is
            ' case-sensitive and ordinal, and the final 'ord' to 'doc' step also renames aliases
            ' and columns: 'movord.mo_numord' becomes 'movmag.mm_numdoc' and 'td_datord' becomes
            ' 'tm_datdoc', while upper-case 'ORDER BY' is untouched. movmag is tested first, so it
            ' wins when both names appear.
            If strSQL.IndexOf("movmag", StringComparison.CurrentCultureIgnoreCase) > -1 Then
                strSQL = strSQL.Replace("movord.mo_datcons,", "")
                strSQL = strSQL.Replace("movord", "movmag")
                strSQL = strSQL.Replace("testord", "testmag")
                strSQL = strSQL.Replace("mo_", "mm_")
                strSQL = strSQL.Replace("td_", "tm_")
                strSQL = strSQL.Replace("ord", "doc")
            ElseIf strSQL.IndexOf("movprb", StringComparison.CurrentCultureIgnoreCase) > -1 Then
                strSQL = strSQL.Replace("movord.mo_datcons,", "")
                strSQL = strSQL.Replace("movord", "movprb")
                strSQL = strSQL.Replace("testord", "testprb")
                strSQL = strSQL.Replace("mo_", "mm_")
                strSQL = strSQL.Replace("td_", "tm_")
                strSQL = strSQL.Replace("ord", "doc")
            End If

            ' The result table keeps the name MOVORD even after the rewrite to movmag or movprb.
            dsOut = OpenRecordset(strSQL, , "MOVORD")
            Return True
         Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Function

    ''' <summary>
    ''' Returns the select list and the FROM/JOIN clauses of the order-row query, without the SELECT
    ''' keyword or a WHERE clause, which GetCorpoOrdForn adds around it. bModTco adds 24 monthly
    ''' columns for each quantity, and strTipoRk chooses how the outstanding quantity is computed.
    ''' On an exception it returns "".
    ''' </summary>
    Public Overridable Function GeneraCorpoQueryOrdForn(ByVal bModTco As Boolean, _
                                          ByVal strTipoRk As String) As String
        Dim nLoop As Integer = 0
        Dim strSQL As String = ""
        ' This setting is read before the Try, so an exception from it reaches the caller instead
        ' of GestErr. When the setting is on, xx_desmaga carries mo_matric instead of the
        ' warehouse description.
        Dim bBarcodeInDesmaga As Boolean = GetSettingBus("BSORHLMO", "Opzioni", ".", "BD_BarcodeInDesmaga", "0", " ", "0")
        Try
            'parte dati ordine + dati anagrafici 
            strSQL = " movord.*," & _
                    IIf(strTipoRk <> "*", " td_numordweb", " ''").ToString & " AS xx_numordweb," & IIf(strTipoRk <> "*", " td_versweb", " 0").ToString & " AS xx_versweb, " & _
                    "td_conto as xx_conto, td_datord as xx_datord, td_annpar as xx_annpar, td_datpar AS xx_datpar, td_alfpar as xx_alfpar, td_numpar as xx_numpar, td_riferim as xx_riferim, td_codagen as xx_agente, ar_codappr as xx_codappr, an_descr1 as xx_desconto, ar_codalt AS xx_codalt, tb_descage as xx_desagente, tb_desappr as xx_desappr, tabmaga.tb_desmaga as xx_magaz, tabmaga2.tb_desmaga as xx_magaz2,  commess.co_descr1 as xx_commeca, commess2.co_descr1 as xx_commeca2, mo_prezzo as xx_prezzonetto, '' as xx_articopadre, '' as xx_desarticopadre, td_testonotacons, td_testonotafat, " & _
                    " td_scont1, td_scont2, td_scopag, td_cig, td_cup," & vbNewLine & _
                    "                      tabcena.tb_descena xx_descena, tabcfam.tb_descfam xx_descfam, tabciva.tb_aliq xx_aliq, tb_desciva xx_desiva, " & _
                    " td_tipobf as xx_tipobf, td_riferim AS xx_riferim, td_annpar AS xx_annpar, td_alfpar AS xx_alfpar, td_numpar AS xx_numpar," & _
                    IIf(bBarcodeInDesmaga, " mo_matric", " tabmaga.tb_desmaga").ToString & " as xx_desmaga, 'S' as xx_flevasdaeva, 'N' as xx_seleziona, " & _
                    "ar_codtagl as xx_codtagl, "

            ' The outstanding quantity depends on the type. 'W' subtracts both the evaded and the
            ' already planned quantity, '*' takes the full quantity, and any other type subtracts
            ' only the evaded quantity. For example, mo_quant 10, mo_quaeva 3 and mo_quapre 2 give
            ' 5, 10 and 7 respectively.
            Select Case strTipoRk
                Case "W"
                    strSQL = strSQL & "(mo_quant - mo_quaeva - mo_quapre) as xx_quadaeva, (mo_quant - mo_quaeva - mo_quapre) AS xx_qtares "
                    If bModTco Then
                        For nLoop = 1 To 24
                            ' PadLeft makes two-digit suffixes, so the columns run from mo_quant01
                            ' to mo_quant24 and come out as xx_quadaeva01 to xx_quadaeva24.
                            strSQL = strSQL & ", (mo_quant" & nLoop.ToString.PadLeft(2, "0"c) & " - mo_quaeva" & nLoop.ToString.PadLeft(2, "0"c) & "  - mo_quapre" & nLoop.ToString.PadLeft(2, "0"c) & ") As xx_quadaeva" & nLoop.ToString.PadLeft(2, "0"c)
                        Next
                    End If
                Case "*"
                    strSQL = strSQL & "(mo_quant) as xx_quadaeva, (mo_quant) AS xx_qtares "
                    If bModTco Then
                        For nLoop = 1 To 24
                            strSQL = strSQL & ", mo_quant" & nLoop.ToString.PadLeft(2, "0"c) & " As xx_quadaeva" & nLoop.ToString.PadLeft(2, "0"c)
                        Next
                    End If
                Case Else
                    strSQL = strSQL & "(mo_quant - mo_quaeva) as xx_quadaeva, (mo_quant - mo_quaeva) AS xx_qtares "
                    If bModTco Then
                        For nLoop = 1 To 24
                            strSQL = strSQL & ", (mo_quant" & nLoop.ToString.PadLeft(2, "0"c) & " - mo_quaeva" & nLoop.ToString.PadLeft(2, "0"c) & ") As xx_quadaeva" & nLoop.ToString.PadLeft(2, "0"c)
                        Next
                    End If
            End Select

            ' The raw monthly columns follow the computed ones. For '*', the evaded and planned
            ' months are constant 0 columns under the same names, so every type returns the same
            ' column set. movordtc is LEFT JOINed on the full order-row key, so rows without a
            ' record there still appear.
            If bModTco Then
                'quantita movimento / evasioni totali mesi
                For nLoop = 1 To 24
                    strSQL = strSQL & ", mo_quant" & nLoop.ToString.PadLeft(2, "0"c)
                Next

                If strTipoRk <> "*" Then
                    'Quantita gia' evasa per mese
                    For nLoop = 1 To 24
                        strSQL = strSQL & ", mo_quaeva" & nLoop.ToString.PadLeft(2, "0"c)
                    Next

                    'Quantita gia' prevista su ordini per mese
                    For nLoop = 1 To 24
                        strSQL = strSQL & ", mo_quapre" & nLoop.ToString.PadLeft(2, "0"c)
                    Next
                Else
                    'Quantita gia' evasa per mese
                    For nLoop = 1 To 24
                        strSQL = strSQL & ", 0 AS mo_quaeva" & nLoop.ToString.PadLeft(2, "0"c)
                    Next

                    'Quantita gia' prevista su ordini per mese
                    For nLoop = 1 To 24
                        strSQL = strSQL & ", 0 AS mo_quapre" & nLoop.ToString.PadLeft(2, "0"c)
                    Next

                End If

                'Campi estratti da tabella TCO
                strSQL = strSQL & " FROM movord LEFT JOIN movordtc " & _
                                "On movord.codditt = movordtc.codditt " & _
                                   "And movord.mo_tipork = movordtc.mo_tipork " & _
                                   "And movord.mo_anno = movordtc.mo_anno " & _
                                   "And movord.mo_serie = movordtc.mo_serie " & _
                                   "And movord.mo_numord = movordtc.mo_numord " & _
                                   "And movord.mo_riga = movordtc.mo_riga"
            Else
                ' Without bModTco, the monthly columns are absent and movord is read alone.
                strSQL = strSQL & " FROM movord"
            End If
            ' The header, supplier and article are INNER JOINs, so an order row without matching
            ' testord, anagra or artico records is dropped. The remaining lookups are LEFT JOINs,
            ' which leave the description columns NULL when a code has no table entry.
            strSQL = strSQL & " INNER JOIN testord " & _
                            "On testord.codditt = movord.codditt " & _
                            "And testord.td_tipork = movord.mo_tipork " & _
                            "And testord.td_anno = movord.mo_anno " & _
                            "And testord.td_serie = movord.mo_serie " & _
                            "And testord.td_numord = movord.mo_numord " & _
                       "INNER JOIN anagra " & _
                                "On testord.codditt = anagra.codditt " & _
                                "And testord.td_conto = anagra.an_conto " & _
                       "INNER JOIN artico " & _
                                "On artico.codditt = movord.codditt " & _
                                "And artico.ar_codart = movord.mo_codart " & _
                        "LEFT JOIN commess " & _
                                "On movord.codditt = commess.codditt " & _
                                "And movord.mo_commeca = commess.co_comme " & _
                        "LEFT JOIN commess As commess2 " & _
                                "On movord.codditt = commess2.codditt " & _
                                "And movord.mo_commeca2 = commess2.co_comme " & _
                        "LEFT JOIN tabappr " & _
                                "On artico.codditt = tabappr.codditt " & _
                                "And artico.ar_codappr = tabappr.tb_codappr " & _
                        "LEFT JOIN tabcage " & _
                                "On testord.codditt = tabcage.codditt " & _
                                "And testord.td_codagen = tabcage.tb_codcage " & _
                        "LEFT JOIN tabmaga " & _
                                "On movord.codditt = tabmaga.codditt " & _
                                "And movord.mo_magaz = tabmaga.tb_codmaga" & _
                        " LEFT JOIN tabmaga AS tabmaga2 " & _
                                "ON movord.codditt = tabmaga2.codditt " & _
                                "AND movord.mo_magaz2 = tabmaga2.tb_codmaga" & vbNewLine & _
                        "                        LEFT OUTER JOIN tabcfam ON movord.codditt = tabcfam.codditt And movord.mo_codcfam = tabcfam.tb_codcfam " & vbNewLine & _
                        "                        LEFT OUTER JOIN tabcena ON movord.codditt = tabcena.codditt And movord.mo_codcena = tabcena.tb_codcena" & vbNewLine & _
                        "                        LEFT OUTER JOIN tabciva ON movord.mo_codiva = tabciva.tb_codciva"

            Return strSQL
 
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' Returns a T-SQL prefix rather than a result. It declares flag variables and loads them from
    ''' the LANBERIA_FEPA_SchemiFattureDifferite row for the company and schema code, so it must be
    ''' followed in the same batch by statements that use them. When no row matches, for example
    ''' schema 0 with no schema 0 defined, every variable stays NULL, and NULL fails both the = 'S'
    ''' and the = 'N' tests that the callers make.
    ''' </summary>
    Public Overridable Function GetQrySchema(ByVal strDitta As String, ByVal lCodSchema As Integer) As String

        Try

            GetQrySchema = "
declare @codicecommessa nvarchar(1), @seriedocumento nvarchar(50), 
	@numerodocumento nvarchar(50), @prezzounitario nvarchar(1), 
	@prezzocalcolato nvarchar(1), @periodo_di_competenza nvarchar(1), 
	@aliquota_iva nvarchar(1), @codice_articolo_barcode nvarchar(1), 
	@codice_articolo_fornitore nvarchar(1), @codice_articolo_nostro nvarchar(1), 
	@altridati_codart_barcode nvarchar(1), @altridati_codart_fornitore nvarchar(1), 
	@altridati_codart_nostro nvarchar(1), @contabilizzazione_automatica nvarchar(1), 
	@articolo_codice_tipo nvarchar(50)

/*!!!!!!!!!controllare se nvarchar va bene anche in caso di varchar(se cambia con bus)*/

SELECT @codicecommessa = tb_codicecommessa, 
	@numerodocumento = tb_numerodocumento, @prezzounitario = tb_prezzounitario, 
	@prezzocalcolato = tb_prezzocalcolato, @periodo_di_competenza = tb_periodo_di_competenza, 
	@aliquota_iva = tb_aliquota_iva, @codice_articolo_barcode = tb_codice_articolo_barcode, 
	@codice_articolo_fornitore = tb_codice_articolo_fornitore, @codice_articolo_nostro = tb_codice_articolo_nostro, 
	@altridati_codart_barcode = tb_altridati_codart_barcode, @altridati_codart_fornitore = tb_altridati_codart_fornitore, 
	@altridati_codart_nostro = tb_altridati_codart_nostro, @contabilizzazione_automatica = tb_contabilizzazione_automatica, 
	@articolo_codice_tipo = tb_articolo_codice_tipo
FROM LANBERIA_FEPA_SchemiFattureDifferite
WHERE codditt = " & CStrSQL(strDitta) & "  and tb_codschema = " & NTSCStr(lCodSchema)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function


    ''' <summary>
    ''' Finds which order headers in dttTestate correspond to the order references of invoice lIdFe.
    ''' It returns False without querying when dttTestate is empty. The supplier schema is read from
    ''' the first row's td_conto only, so all rows are expected to belong to one supplier.
    ''' </summary>
    Public Overridable Function CercaAccoppiamentiXmlTestata(ByVal strDitta As String, ByVal dttTestate As DataTable, ByVal lIdFe As Integer, ByRef dttRisTesta As DataTable) As Boolean
        Dim strSQL As String = ""
        Dim strsubSQL As String = ""
        Dim lCodSchema As Integer = 0
        Dim dttSchema As New DataTable

        Try

            'Verifiche iniziali
            If dttTestate Is Nothing OrElse dttTestate.Rows.Count = 0 Then
                Return False
            End If

            ' Builds a derived table of order keys as a UNION of one-row SELECTs of literals; the
            ' UNION also drops repeated keys.
            For Each r1 As DataRow In dttTestate.Rows
                If strsubSQL <> "" Then strsubSQL = strsubSQL & " union "
                strsubSQL = strsubSQL & "select " & CStrSQL(strDitta) & " ditta, " & CStrSQL(r1("td_tipork")) & " tipo, " & NTSCStr(r1("td_anno")) & " anno, " & CStrSQL(r1("td_serie")) & " serie, " & NTSCStr(r1("td_numord")) & " numord "
            Next


            'lettura sulle anagrafiche compostamente per decodificare eventualmente schema anomalie in lettura-scrittura dell'xml
            strSQL = "select * from LANBERIA_FE_AnagraExt where codditt = " & CStrSQL(strDitta) & " and hh_conto = " & NTSCStr(dttTestate.Rows(0)("td_conto")) & " and hh_destdiv = 0"
            ' Only the supplier record with hh_destdiv = 0 is read, and if several come back, the
            ' first decides the schema. No row, or a code of 0, leaves lCodSchema at 0.
            dttSchema = OpenRecordset(strSQL)

            'lettura sulle anagrafiche compostamente
            If Not dttSchema Is Nothing AndAlso dttSchema.Rows.Count <> 0 Then
                If NTSCInt(dttSchema.Rows(0)("hh_codschema")) <> 0 Then
                    lCodSchema = NTSCInt(dttSchema.Rows(0)("hh_codschema"))
                    'attivazione accoppiameto schema
                End If
            End If

            ' @dati holds one row per order reference and referenced line number; the LEFT OUTER
            ' JOIN keeps a reference without lines, with rifNumLinea NULL. Each candidate header
            ' is cross-joined with every @dati row. A pair survives when some @dati row of the
            ' same idDatiOrdAcq meets any one rule: CUP and CIG (both when both are present,
            ' otherwise whichever is present), the order date equal to td_datord, the job order
            ' when @codicecommessa is 'S', or IdDocumento equal to the number rebuilt from the
            ' header. With no schema row, the CUP/CIG and date rules still apply.
            strSQL = GetQrySchema(strDitta, lCodSchema) & "

declare @id_fe as int
select @id_fe = " & NTSCStr(lIdFe) & "

declare @decodIdDoc varchar(100), @sepDecodIdDoc varchar(100)

SELECT @decodIdDoc = replace(hh_coddecod, hh_separatore, ''), @sepDecodIdDoc = hh_separatore
from LANBERIA_FE_MAP_DecodNumSerie
where hh_coddecod = @numerodocumento


declare @dati as table (idDatiOrdAcq int, idDoc varchar(max), cup varchar(max), cig varchar(max), data datetime, commessa varchar(max), rifNumLinea int)

insert into @dati (idDatiOrdAcq, idDoc, cup, cig, data, commessa, rifNumLinea)
SELECT o.id_datiordineacquisto, isnull(IdDocumento, ''), isnull(CodiceCUP, ''), isnull(CodiceCIG, ''), data, isnull(codicecommessaconvenzione, ''), RiferimentoNumeroLinea
from LANBERIA_FE_DatiOrdineAcq AS o LEFT OUTER JOIN
	LANBERIA_FE_RifNuLinOrdAcq AS r ON o.ID_DatiGenerali = r.ID_DatiGenerali AND o.ID_DatiOrdineAcquisto = r.ID_DatiOrdineAcquisto
where o.id_datigenerali = @id_fe


SELECT t.codditt, t.td_tipork, t.td_anno, t.td_serie, t.td_numord, idDatiOrdAcq, rifNumLinea
FROM testord AS t INNER JOIN
    (" & strsubSQL & ") AS f ON t.codditt = f.ditta AND t.td_tipork = f.tipo AND t.td_anno = f.anno AND t.td_serie = f.serie AND t.td_numord = f.numord cross join @dati d
where exists
(
	select 1 from @dati dd where dd.idDatiOrdAcq = d.idDatiOrdAcq and
	(
	    (
		    ( ltrim(cup) <> '' and ltrim(cig) <> '' and td_cig = cig and td_cup = cup) or
		    ( ltrim(cup) <> '' and ltrim(cig) = '' and td_cup = cup) or
		    ( ltrim(cup) = '' and ltrim(cig) <> '' and td_cig = cig)
	    )
	    or 
	    (
		    not data is null and data = td_datord
	    )
	    or
	    (
		    @codicecommessa = 'S' and commessa <> '' and td_commeca = commessa 
	    )

	    or
	    (
		    idDoc <> '' and isnull(@numerodocumento, '') <> '' and
		    idDoc = 
				    case when len(@decodIdDoc) = 1 then
					    /*se c'è un solo carattere può essere solamente il numero*/
					    case when @decodIdDoc = 'N' then convert(varchar(10),td_numord) else '' end
				    else
					    case 
						    /*altrimenti può essere solo num + separatore + serie o serie + separatore + num*/
						    when @decodIdDoc = 'NS' then  convert(varchar(10),td_numord) + @sepDecodIdDoc + td_serie
						    when @decodIdDoc = 'SN' then  td_serie + @sepDecodIdDoc +  convert(varchar(10),td_numord)			
						    else '' 
					    end
				    end
	    )
    )
)

"

            ' The IdDocumento rule relies on LANBERIA_FE_MAP_DecodNumSerie: hh_coddecod without
            ' its separator must read 'N', 'NS' or 'SN'. For example, with code 'N/S' and
            ' separator '/', order 125 of series 'A' must appear as '125/A'; 'S/N' expects 'A/125'
            ' and 'N' expects '125'. Any other pattern never matches. dttRisTesta carries the
            ' order key with idDatiOrdAcq and rifNumLinea, which CercaAccoppiamentiXmlCorpo reads
            ' back.
            dttRisTesta = OpenRecordset(strSQL)

            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        Finally
            ' The Finally block runs on every exit path, including the early Return False inside
            ' the Try.
            dttSchema.Clear()
            dttSchema.Dispose()

        End Try

    End Function

    ''' <summary>
    ''' The order keys come from the header matches. The idDatiOrdAcq and rifNumLinea values ride
    ''' along with each key, and the query compares rifNumLinea with each invoice line's
    ''' NumeroLinea. A value of 0 accepts any invoice line. DISTINCT collapses the duplicates
    ''' produced when one order was matched to several XML references.
    ''' </summary>
    Public Overridable Function CercaAccoppiamentiXmlCorpo(ByVal strDitta As String, ByVal dttCorpo As DataTable, ByVal lIdFe As Integer, ByVal lConto As Integer, ByVal dttRisTesta As DataTable, ByRef dttRisCorpo As DataTable) As Boolean
        ' Returns False without querying when there are no header matches or dttCorpo is empty.
        ' The invoice lines that are compared are read from LANBERIA_FE_DettLinee for lIdFe.
        ' Unlike the header search, the supplier schema is taken from lConto.
        Dim strSQL As String = ""
        Dim strsubSQL As String = ""
        Dim lCodSchema As Integer = 0
        Dim dttSchema As New DataTable

        Try

            'Verifiche iniziali
            If dttRisTesta Is Nothing OrElse dttRisTesta.Rows.Count = 0 Then
                Return False
            End If
            If dttCorpo Is Nothing OrElse dttCorpo.Rows.Count = 0 Then
                Return False
            End If

            ' UNION drops only exact repeats, so the same order with different idDatiOrdAcq or
            ' rifNumLinea values remains as separate literal rows.
            For Each r1 As DataRow In dttRisTesta.Rows
                If strsubSQL <> "" Then strsubSQL = strsubSQL & " union "
                strsubSQL = strsubSQL & "select " & CStrSQL(strDitta) & " ditta, " & _
                    CStrSQL(r1("td_tipork")) & " tipo, " & _
                    NTSCStr(r1("td_anno")) & " anno, " & _
                    CStrSQL(r1("td_serie")) & " serie, " & _
                    NTSCStr(r1("td_numord")) & " numord , " & _
                    NTSCStr(r1("idDatiOrdAcq")) & " idDatiOrdAcq, " & _
                    NTSCInt(r1("rifNumLinea")) & " rifNumLinea "
            Next


            'lettura sulle anagrafiche compostamente per decodificare eventualmente schema anomalie in lettura-scrittura dell'xml
            strSQL = "select * from LANBERIA_FE_AnagraExt where codditt = " & CStrSQL(strDitta) & " and hh_conto = " & NTSCStr(lConto) & " and hh_destdiv = 0"
            ' This is the same schema lookup as in the header search: the hh_destdiv = 0 record,
            ' with its first row deciding the schema.
            dttSchema = OpenRecordset(strSQL)

            'lettura sulle anagrafiche compostamente
            If Not dttSchema Is Nothing AndAlso dttSchema.Rows.Count <> 0 Then
                If NTSCInt(dttSchema.Rows(0)("hh_codschema")) <> 0 Then
                    lCodSchema = NTSCInt(dttSchema.Rows(0)("hh_codschema"))
                End If
            End If

            ' Every row of the matched orders is paired with every line of invoice lIdFe. A pair
            ' is kept only when all enabled checks agree. The price check compares unit prices, or
            ' total over quantity when @prezzocalcolato is 'S'; for example, mo_valoremm 100 over
            ' mo_quant 4 and PrezzoTotale 50 over Quantita 2 both give 25. The period and VAT
            ' checks apply when their flags are 'S'. An article code of the requested type, taken
            ' from CodiceArticolo or AltriDatiGest, must match a barcode, the order supplier's
            ' code or mo_codart. A zero quantity divides by -99999999 instead of raising an error.
            strSQL = GetQrySchema(strDitta, lCodSchema) & "

declare @id_fe as int
select @id_fe = " & NTSCStr(lIdFe) & "


select distinct codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, ID_DettaglioLinee xx_id_linea_xml, dd.quantita xx_qta_xml, dd.prezzounitario xx_prz_xml--, mo_codart, rifNumLinea
from movord mo INNER JOIN
    (" & strsubSQL & ") AS f ON mo.codditt = f.ditta AND mo.mo_tipork = f.tipo AND mo.mo_anno = f.anno AND mo.mo_serie = f.serie AND mo.mo_numord = f.numord
inner join LANBERIA_FE_DettLinee dd on  id_datigenerali = @id_fe 
 where  exists
 (		select 1 from LANBERIA_FE_DettLinee de where de.id_datigenerali = dd.id_datigenerali and de.ID_DettaglioLinee = dd.ID_DettaglioLinee and 
		(
			(@prezzounitario = 'S' and mo_prezzo = PrezzoUnitario) or 
			(@prezzocalcolato = 'S' and mo_valoremm / case when mo_quant = 0 then -99999999 else mo_quant end  = Prezzototale/case when quantita = 0 then -99999999 else quantita end) or
			(@prezzounitario = 'N' and @prezzocalcolato = 'N')

		) 
	and 
	(
		(@periodo_di_competenza = 'S' and mo_datini = datainizioperiodo and mo_datfin = datafineperiodo) or @periodo_di_competenza = 'N'
	)
	and 
	(
		(@aliquota_iva = 'S' and (select tb_aliq from tabciva where tb_codciva = mo_codiva) = aliquotaiva) or @aliquota_iva = 'N'
	)
	
	
		
	and 
	(
		exists 
		(
			select 1 from LANBERIA_FE_CodiceArticolo ca where ca.ID_DatiGenerali = de.ID_DatiGenerali and ca.ID_DettaglioLinee = de.ID_DettaglioLinee and
			(
				(@codice_articolo_barcode = 'S' and @articolo_codice_tipo = CodiceTipo and CodiceValore in (select bc_code from barcode bc where bc.codditt = mo.codditt and bc_codart = mo_codart )) or
				(@codice_articolo_fornitore = 'S' and @articolo_codice_tipo = CodiceTipo and CodiceValore in (
							select caf_codarfo from codarfo bc where bc.codditt = mo.codditt and caf_codart = mo_codart and 
								caf_conto = (select td_conto from testord td where td.codditt = mo.codditt and td_tipork = mo_tipork and td_anno = mo_anno and td_serie = mo_serie and td_numord = mo_numord) )) or
				(@codice_articolo_nostro = 'S' and @articolo_codice_tipo = CodiceTipo and CodiceValore = mo_codart )
			)
		
		)
		or
		exists 
		(
			select 1 from LANBERIA_FE_AltriDatiGest ad where ad.ID_DatiGenerali = de.ID_DatiGenerali and ad.ID_DettaglioLinee = de.ID_DettaglioLinee and
			(
				(@altridati_codart_barcode = 'S' and @articolo_codice_tipo = TipoDato and RiferimentoTesto in (select bc_code from barcode bc where bc.codditt = mo.codditt and bc_codart = mo_codart )) or
				(@altridati_codart_fornitore = 'S' and @articolo_codice_tipo = TipoDato and RiferimentoTesto in (
							select caf_codarfo from codarfo bc where bc.codditt = mo.codditt and caf_codart = mo_codart and 
								caf_conto = (select td_conto from testord td where td.codditt = mo.codditt and td_tipork = mo_tipork and td_anno = mo_anno and td_serie = mo_serie and td_numord = mo_numord) )) or
				(@altridati_codart_nostro = 'S' and @articolo_codice_tipo = TipoDato and RiferimentoTesto = mo_codart) 
			)
		
		)
	)
	and (rifNumLinea = 0 or rifNumLinea = de.NumeroLinea)
)


"
            ' Setting both price flags to 'N' skips the price check. Each article branch needs its
            ' own flag at 'S', so a schema with every article flag at 'N', or no schema row at
            ' all, gives an empty table while still returning True.
            dttRisCorpo = OpenRecordset(strSQL)
            Return True

        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        Finally
            ' As in the header search, the schema table is cleared and disposed on every exit
            ' path.
            dttSchema.Clear()
            dttSchema.Dispose()
        End Try

    End Function

End Class

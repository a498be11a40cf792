' Loads and saves rows of the LANBERIA_FE_ tables that belong to one business id (the
' id_DatiGenerali value). GetTabelleFatturazione fetches the top-level row and child tables in one
' call. The GetRifNumLinea*, GetDettaglio*, GetCodiciArticolo, GetScontiRiga and GetAltriDati
' lookups each narrow the same business id to a single parent key. SalvaDatiRigaBusiness writes
' edited values back, and for TD16 documents it hands off to AggiornaTabellaNumeratore to update
' the counter table. SQL is built as concatenated text and run through the inherited OpenRecordset
' or Execute, and most methods report failure through a Boolean result plus a ByRef error string.
Imports System.Data.SqlClient
Imports BNLBMENU.Connections

Partial Public Class CLDQQCOFE
    Inherits CLD__BASE

#Region " Funzioni/Procedure Pubbliche "

    ''' <summary>
    ''' Fills every ByRef output for one business id and returns True only after all queries run.
    ''' TestMag, DatiGenerali, DettLinee and DatiRiepilogo are mandatory: if any of them is empty,
    ''' the method returns False at once and skips every later query. The remaining tables may come
    ''' back empty. On an exception the Catch stores the text in strErrore and control falls to End
    ''' Function, so the Boolean result is its default False.
    ''' </summary>
    Public Overridable Function GetTabelleFatturazione(idBusiness As Integer, _
                                                       ByRef drTestmag As DataRow, _
                                                       ByRef drDatiGenerali As DataRow, _
                                                       ByRef dtLineeDett As DataTable, _
                                                       ByRef dtRiepilogo As DataTable, _
                                                       ByRef dtCassaPrev As DataTable, _
                                                       ByRef dtScontiTesta As DataTable, _
                                                       ByRef dtOrdine As DataTable, _
                                                       ByRef dtContratto As DataTable, _
                                                       ByRef dtConvenzione As DataTable, _
                                                       ByRef dtRicezione As DataTable, _
                                                       ByRef dtFattColleg As DataTable, _
                                                       ByRef dtSal As DataTable, _
                                                       ByRef dtDdt As DataTable, _
                                                       ByRef dtTrasp As DataTable, _
                                                       ByRef dtDatiPagamento As DataTable, _
                                                       ByRef dtAllegati As DataTable, _
                                                       ByRef dtCausali As DataTable, _
                                                       ByRef drTipork As DataRow, _
                                                       ByRef drHeader As DataRow, _
                                                       ByRef strErrore As String) As Boolean
        Dim strSql As String = ""
        Dim dt As DataTable = Nothing
        ' Only these two are reset up front, because their lookups may find nothing while the
        ' method still returns True. The other outputs are not cleared, so after an early False
        ' return they keep whatever the caller passed in.
        drTipork = Nothing
        drHeader = Nothing

        Try
            ' TestMag is matched on hh_id_DatiGenerali rather than id_DatiGenerali. If that row is
            ' missing, strErrore is overwritten with = and nothing else is read.
            strSql = "SELECT * FROM LANBERIA_FE_TestMag " & _
                        "WHERE hh_id_DatiGenerali =" & idBusiness

            dt = Me.OpenRecordset(strSql)
            If dt.Rows.Count > 0 Then
                drTestmag = dt.Rows(0)
            Else
                strErrore = "La tabella LANBERIA_FE_TestMag non contiene id: " & idBusiness
                Return False
            End If

            strSql = "SELECT * FROM LANBERIA_FE_DatiGenerali " & _
                        "WHERE id_DatiGenerali =" & idBusiness

            dt = Me.OpenRecordset(strSql)
            If dt.Rows.Count > 0 Then
                drDatiGenerali = dt.Rows(0)
            Else
                strErrore = "La tabella LANBERIA_FE_DatiGenerali non contiene id: " & idBusiness
                Return False
            End If

            ' DettLinee and DatiRiepilogo must each return at least one row. Unlike the two checks
            ' above, these messages are appended with &= to any text strErrore already holds.
            strSql = "SELECT * FROM LANBERIA_FE_DettLinee " & _
                        "WHERE id_DatiGenerali =" & idBusiness

            dtLineeDett = Me.OpenRecordset(strSql)
            If dtLineeDett.Rows.Count <= 0 Then
                strErrore &= "la tabella LANBERIA_FE_DettLinee non contiene righe"
                Return False
            End If

            strSql = "SELECT * FROM LANBERIA_FE_DatiRiepilogo " & _
                        "WHERE id_DatiGenerali =" & idBusiness

            dtRiepilogo = Me.OpenRecordset(strSql)
            If dtRiepilogo.Rows.Count = 0 Then
                strErrore &= "La tabella LANBERIA_FE_DatiRiepilogo non contiene righe"
                Return False
            End If

            ' From here through Causali, every table is optional: an empty result is passed back
            ' unchanged and does not stop the load.
            strSql = "SELECT * FROM LANBERIA_FE_DatiCassaPrev " & _
                        "WHERE id_DatiGenerali =" & idBusiness

            dtCassaPrev = Me.OpenRecordset(strSql)

            strSql = "SELECT * FROM LANBERIA_FE_ScontoMaggTesta " & _
                        "WHERE id_DatiGenerali =" & idBusiness

            dtScontiTesta = Me.OpenRecordset(strSql)

            strSql = "SELECT * FROM LANBERIA_FE_DatiOrdineAcq " & _
                        "WHERE id_DatiGenerali =" & idBusiness

            dtOrdine = Me.OpenRecordset(strSql)

            strSql = "SELECT * FROM LANBERIA_FE_DatiContratto " & _
                        "WHERE id_DatiGenerali =" & idBusiness

            dtContratto = Me.OpenRecordset(strSql)

            strSql = "SELECT * FROM LANBERIA_FE_DatiConvenzione " & _
                        "WHERE id_DatiGenerali =" & idBusiness

            dtConvenzione = Me.OpenRecordset(strSql)

            strSql = "SELECT * FROM LANBERIA_FE_DatiRicezione " & _
                        "WHERE id_DatiGenerali =" & idBusiness

            dtRicezione = Me.OpenRecordset(strSql)

            strSql = "SELECT * FROM LANBERIA_FE_DatiFattureColl " & _
                        "WHERE id_DatiGenerali =" & idBusiness

            dtFattColleg = Me.OpenRecordset(strSql)

            strSql = "SELECT * FROM LANBERIA_FE_DatiSal " & _
                        "WHERE id_DatiGenerali =" & idBusiness

            dtSal = Me.OpenRecordset(strSql)

            strSql = "SELECT * FROM LANBERIA_FE_DatiDdt " & _
                        "WHERE id_DatiGenerali =" & idBusiness

            dtDdt = Me.OpenRecordset(strSql)

            strSql = "SELECT * FROM LANBERIA_FE_DatiTrasporto " & _
                        "WHERE id_DatiGenerali =" & idBusiness

            dtTrasp = Me.OpenRecordset(strSql)

            strSql = "SELECT * FROM LANBERIA_FE_DatiPagamento " & _
                        "WHERE id_DatiGenerali =" & idBusiness

            dtDatiPagamento = Me.OpenRecordset(strSql)

            strSql = "SELECT * FROM LANBERIA_FE_Allegati " & _
                        "WHERE id_DatiGenerali =" & idBusiness

            dtAllegati = Me.OpenRecordset(strSql)

            strSql = "SELECT * FROM LANBERIA_FE_Causali " & _
                        "WHERE ID_DatiGenerali =" & idBusiness

            dtCausali = Me.OpenRecordset(strSql)

            ' This must run after drTestmag is set, because that row's hh_tipodoc value selects
            ' the TabTipork row. When no row matches, drTipork stays Nothing and the method still
            ' succeeds.
            strSql = "SELECT * FROM LANBERIA_FE_TabTipork " & _
                        " where hh_tipork = " & CStrSQL(NTSCStr(drTestmag("hh_tipodoc")))
            dt = Me.OpenRecordset(strSql)
            If dt.Rows.Count > 0 Then
                drTipork = dt.Rows(0)
            End If

            ' A missing Header row likewise leaves drHeader as Nothing without affecting the True
            ' result.
            strSql = "SELECT * FROM LANBERIA_FE_Header " & _
                        "WHERE id_DatiGenerali =" & idBusiness
            dt = Me.OpenRecordset(strSql)
            If dt.Rows.Count > 0 Then
                drHeader = dt.Rows(0)
            End If

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try

    End Function
    ''' <summary>
    ''' Reads the line references for one purchase order under one business id. A query with no
    ''' matches still gives True with an empty table. An exception gives False (the Boolean default,
    ''' since the Catch has no Return) with the exception text in strErrore.
    ''' </summary>
    Public Overridable Function GetRifNumLineaOrdAcq(idBusiness As Integer, _
                                                     idOrdineAcq As Integer, _
                                                     ByRef dtRifOrdAcq As DataTable, _
                                                     ByRef strErrore As String) As Boolean
        Dim strSql As String = ""
        Try

            strSql = "SELECT * FROM LANBERIA_FE_RifNuLinOrdAcq " & _
                        "WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & _
                        " AND Id_DatiOrdineAcquisto = " & idOrdineAcq

            dtRifOrdAcq = Me.OpenRecordset(strSql)

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try

    End Function
    ''' <summary>
    ''' Same pattern as GetRifNumLineaOrdAcq, keyed by Id_DatiContratto: True even with zero rows,
    ''' False with strErrore on an exception.
    ''' </summary>
    Public Overridable Function GetRifNumLineaContr(idBusiness As Integer, _
                                                    idContratto As Integer, _
                                                    ByRef dtRifContr As DataTable, _
                                                    ByRef strErrore As String) As Boolean
        Dim strSql As String = ""
        Try

            strSql = "SELECT * FROM LANBERIA_FE_RifNuLinContr " & _
                        "WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & _
                        " AND Id_DatiContratto = " & idContratto

            dtRifContr = Me.OpenRecordset(strSql)

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try

    End Function
    ''' <summary>
    ''' Same pattern, keyed by Id_DatiConvenzione; an empty table is a normal True result.
    ''' </summary>
    Public Overridable Function GetRifNumLineaConvenzione(idBusiness As Integer, _
                                                          idConvenzione As Integer, _
                                                          ByRef dtRifConvenz As DataTable, _
                                                          ByRef strErrore As String) As Boolean
        Dim strSql As String = ""
        Try

            strSql = "SELECT * FROM LANBERIA_FE_RifNuLinConv " & _
                        "WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & _
                        " AND Id_DatiConvenzione = " & idConvenzione

            dtRifConvenz = Me.OpenRecordset(strSql)

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try

    End Function
    ''' <summary>
    ''' Same pattern, keyed by Id_DatiRicezione; only an exception produces False.
    ''' </summary>
    Public Overridable Function GetRifNumLineaRicezione(idBusiness As Integer, _
                                                        idRicezione As Integer, _
                                                        ByRef dtRifRicezione As DataTable, _
                                                        ByRef strErrore As String) As Boolean
        Dim strSql As String = ""
        Try

            strSql = "SELECT * FROM LANBERIA_FE_RifNuLinDatiRic " & _
                        "WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & _
                         " AND Id_DatiRicezione = " & idRicezione

            dtRifRicezione = Me.OpenRecordset(strSql)

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try

    End Function
    ''' <summary>
    ''' Same pattern, keyed by Id_DatiFattureCollegate; only an exception produces False.
    ''' </summary>
    Public Overridable Function GetRifNumLineaFattColl(idBusiness As Integer, _
                                                       idFattColl As Integer, _
                                                     ByRef dtRifFattColl As DataTable, _
                                                     ByRef strErrore As String) As Boolean
        Dim strSql As String = ""
        Try

            strSql = "SELECT * FROM LANBERIA_FE_RifNuLinDtFtCol " & _
                        "WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & _
                        " AND Id_DatiFattureCollegate = " & idFattColl

            dtRifFattColl = Me.OpenRecordset(strSql)

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try

    End Function
    ''' <summary>
    ''' The idDdt argument is compared with the Id_DatiDdt_Dett column of the detail table, together
    ''' with the business id. An empty result still returns True.
    ''' </summary>
    Public Overridable Function GetDettaglioDdt(idBusiness As Integer, _
                                                idDdt As Integer, _
                                                ByRef dtDettDdt As DataTable, _
                                                ByRef strErrore As String) As Boolean
        Dim strSql As String = ""
        Try

            strSql = "SELECT * FROM LANBERIA_FE_DatiDdt_Dett " & _
                        "WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & _
                        " AND Id_DatiDdt_Dett = " & idDdt

            dtDettDdt = Me.OpenRecordset(strSql)

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' Per-line lookup: filters on Id_DettaglioLinee as well as the business id, so each call
    ''' returns article codes for one detail line only.
    ''' </summary>
    Public Overridable Function GetCodiciArticolo(idBusiness As Integer, idLinea As Integer, ByRef dtCodArticolo As DataTable, ByRef strErrore As String) As Boolean
        Dim strSql As String = ""
        Try

            strSql = "SELECT * FROM LANBERIA_FE_CodiceArticolo " & _
                        "WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & " AND Id_DettaglioLinee = " & idLinea

            dtCodArticolo = Me.OpenRecordset(strSql)

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Per-line lookup on Id_DettaglioLinee, returning the discount rows for that single line. An
    ''' empty table is a normal True result.
    ''' </summary>
    Public Overridable Function GetScontiRiga(idBusiness As Integer, idLinea As Integer, ByRef dtScontiRiga As DataTable, ByRef strErrore As String) As Boolean
        Dim strSql As String = ""
        Try

            strSql = "SELECT * FROM LANBERIA_FE_ScontoMaggRighe " & _
                        "WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & " AND Id_DettaglioLinee = " & idLinea

            dtScontiRiga = Me.OpenRecordset(strSql)

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Per-line lookup on Id_DettaglioLinee for the AltriDatiGest rows. It fails only when the
    ''' query throws.
    ''' </summary>
    Public Overridable Function GetAltriDati(idBusiness As Integer, idLinea As Integer, ByRef dtAltriDati As DataTable, ByRef strErrore As String) As Boolean
        Dim strSql As String = ""
        Try

            strSql = "SELECT * FROM LANBERIA_FE_AltriDatiGest " & _
                        "WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & " AND Id_DettaglioLinee = " & idLinea

            dtAltriDati = Me.OpenRecordset(strSql)

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Reads detail rows for one DatiPagamento id under the business id, with the same True/False
    ''' and strErrore contract as the other lookups.
    ''' </summary>
    Public Overridable Function GetDettaglioPagamento(idBusiness As Integer, idDatiPagamento As Integer, ByRef dtDettPagamento As DataTable, ByRef strErrore As String) As Boolean
        Dim strSql As String = ""
        Try

            strSql = "SELECT * FROM LANBERIA_FE_DettPagamento " & _
                        "WHERE id_DatiGenerali =" & CStrSQL(idBusiness) & " AND Id_DatiPagamento = " & idDatiPagamento

            dtDettPagamento = Me.OpenRecordset(strSql)

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Delegates all work to the stored procedure SP_LANBERIA_FE_fcancella, passing the id as its
    ''' only argument. True means Execute returned without throwing; an exception leaves the default
    ''' False and sets strErrore.
    ''' </summary>
    Public Overridable Function CancellazioneFatturaInBusiness(idBusiness As Integer, ByRef strErrore As String) As Boolean
        Dim strSQL As String = ""
        Try
            strSQL = "EXEC dbo.SP_LANBERIA_FE_fcancella " & idBusiness
            Execute(strSQL)

            Return True
        Catch ex As Exception
            strErrore = ex.ToString
        End Try
    End Function
    ''' <summary>
    ''' Convenience overload that supplies a local error string and discards it, so callers get only
    ''' the Boolean result.
    ''' </summary>
    Public Overridable Function AggiornaTabellaNumeratore(ByVal codditt As System.String, _
                                                          ByVal nAnno As System.Int32, _
                                                          ByVal strSerie As System.String, _
                                                          ByVal strTipoDocumento As System.String) As Boolean

        Dim strErrore As String = ""
        Return Me.AggiornaTabellaNumeratore(codditt, _
                                            nAnno, _
                                            strSerie, _
                                            strTipoDocumento, _
                                            strErrore)

    End Function
    ''' <summary>
    ''' Writes a new numeratore into the counter row identified by company, year, series and
    ''' document type. It returns True only when the UPDATE has been sent. It returns False either
    ''' when the verification step declines or when an exception occurs; only the exception case
    ''' fills strErrore.
    ''' </summary>
    Public Overridable Function AggiornaTabellaNumeratore(ByVal codditt As System.String, _
                                                          ByVal nAnno As System.Int32, _
                                                          ByVal strSerie As System.String, _
                                                          ByVal strTipoDocumento As System.String, _
                                                          ByRef strErrore As System.String) As Boolean

        Dim nNumeratore As System.Int32
        Dim strSql As String = ""
        Try
            ' The UPDATE runs only when VerificaNumeroDocumentoMax returns True. nNumeratore,
            ' passed to that call, supplies the value that gets written.
            If Me.VerificaNumeroDocumentoMax(codditt, strTipoDocumento, strSerie, nAnno, nNumeratore) Then
                ' All four keys must match. An UPDATE never inserts, so if no counter row exists
                ' for that combination, nothing is written but True is still returned.
                strSql = String.Format("UPDATE [LANBERIA_FE_Map_ContatoriPrimaNota] 
                            SET numeratore={0} 
                            WHERE codditt={1}
                                AND anno={2}
                                AND serie={3}
                                AND TipoDocumento={4}",
                                       NTSCInt(nNumeratore),
                                       CStrSQL(codditt),
                                       NTSCInt(nAnno),
                                       CStrSQL(NTSCStr(strSerie)),
                                       CStrSQL(NTSCStr(strTipoDocumento)))


                Me.Execute(strSql)
                Return True
            End If

        Catch exc As Exception
            strErrore = exc.ToString()
        End Try

        Return False
    End Function
    ''' <summary>
    ''' Looks up the account of a prinot registration identified by company, date and number. conto
    ''' is set to 0 before the Try, so every False path leaves it at 0.
    ''' </summary>
    Public Overridable Function GetContoPrimanota(codditt As String, datareg As String, numreg As Integer, ByRef conto As Integer) As Boolean
        Dim strSQL As String = ""
        Dim dt As DataTable = Nothing
        conto = 0
        Try

            strSQL = "SELECT top 1  pn_conto FROM prinot " & _
                     " WHERE codditt=" & CStrSQL(codditt) & _
                       " AND pn_datreg=" & CDataSQL(datareg) & _
                       " AND pn_numreg=" & NTSCInt(numreg) & _
                       " order by pn_riga"

            dt = OpenRecordset(strSQL)

            If Not dt Is Nothing AndAlso
                dt.Rows.Count > 0 Then

                conto = NTSCInt(dt.Rows(0).Item("pn_conto"))

                Return True
            End If

            ' A missing row and an exception both return False. No error text is produced, so
            ' callers cannot tell the two cases apart.
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region

#Region " Funzioni/Procedure Protette "

    ''' <summary>
    ''' Saves one edited business row across TestMag and DatiGenerali. For document type TD16 it
    ''' also rewrites hh_numdoc and updates the counter table. The three statements are run one by
    ''' one with no enclosing transaction here, so a later failure does not undo earlier UPDATEs.
    ''' </summary>
    Public Overridable Function SalvaDatiRigaBusiness(dr As DataRow) As Boolean
        Dim strSql As String = ""
        Try

            ' dr must contain every column read here. A missing column makes the DataRow indexer
            ' throw an ArgumentException while this string is being built, so nothing is written
            ' yet. hh_Id_DatiGenerali selects the TestMag row to change.
            strSql = "UPDATE LANBERIA_FE_TestMag " & _
                        "SET hh_Obbl_CIG = " & CStrSQL(NTSCStr(dr("hh_Obbl_Cig"))) & "," & _
                        " hh_xxbollo = " & CDblSQL(NTSCDec(dr("hh_xxbollo"))) & "," & _
                        " hh_Id_BusinessFile = " & NTSCInt(dr("hh_id_BusinessFile")) & "," & _
                        " hh_note = " & CStrSQL(NTSCStr(dr("hh_note"))) & "," & _
                        " hh_beneficiario = " & CStrSQL(NTSCStr(dr("hh_beneficiario"))) & "," & _
                        " hh_causale = " & CStrSQL(NTSCStr(dr("hh_causale"))) & "," & _
                        " hh_note_descr = " & CStrSQL(NTSCStr(dr("hh_note_descr"))) & "," & _
                        " hh_path_xml_sim=" & CStrSQL(NTSCStr(dr("hh_path_xml_sim"))) & "," & _
                        " hh_di_prot_tel=" & CStrSQL(NTSCStr(dr("hh_di_prot_tel"))) & "," & _
                        " hh_di_prot_tel2=" & CStrSQL(NTSCStr(dr("hh_di_prot_tel2"))) & "," & _
                        " hh_dichiarazione_intento=" & NTSCInt(dr("hh_dichiarazione_intento")) & "," & _
                        " hh_numdoc=" & NTSCInt(dr("hh_numdoc")) & "," & _
                        " hh_descrizione_nc=" & CStrSQL(dr("hh_descrizione_nc")) & "," & _
                        " hh_contopn=" & NTSCInt(dr("hh_contopn")) & _
                        " WHERE hh_Id_DatiGenerali =" & NTSCInt(dr("hh_Id_DatiGenerali"))

            Me.Execute(strSql)

            ' The value comes from the xx_mancata_ricezione column of dr, so the row must carry
            ' that column alongside the hh_ TestMag fields.
            strSql = "UPDATE LANBERIA_FE_DatiGenerali " & _
                        "SET mancata_ricezione = " & CStrSQL(NTSCStr(dr("xx_mancata_ricezione"))) & _
                        " WHERE Id_DatiGenerali =" & NTSCInt(dr("hh_Id_DatiGenerali"))

            Me.Execute(strSql)

            ' Trim and ToUpper make the comparison ignore spaces and case; for example " td16 "
            ' also matches. No other document type reaches the renumbering path.
            If NTSCStr(dr("hh_tipodocpn")).Trim().ToUpper() = "TD16" Then

                ' This writes hh_numdoc again from the same dr value already stored by the first
                ' UPDATE, then updates the counter for that company, year and series.
                strSql = String.Format("UPDATE LANBERIA_FE_TestMag SET hh_numdoc={0} WHERE hh_Id_DatiGenerali =", NTSCInt(dr("hh_numdoc"))) & NTSCInt(dr("hh_Id_DatiGenerali"))
                Me.Execute(strSql)

                ' Call discards the Boolean result, so a counter that is not updated does not make
                ' this save fail.
                Call Me.AggiornaTabellaNumeratore(NTSCStr(dr("codditt")),
                                                  NTSCInt(dr("hh_anno")),
                                                  NTSCStr(dr("hh_serie")),
                                                  NTSCStr(dr("hh_tipodocpn")))

            End If

            Return True
        Catch ex As Exception
            ' Errors go to CLN__STD.GestErr instead of an output string. With no Return after it,
            ' the function ends with the default False.
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Builds a comma-separated list of the distinct CausaleAtt codes for invoices or credit notes.
    ''' An empty result set gives an empty string and still returns True; exceptions go to
    ''' CLN__STD.GestErr and return False.
    ''' </summary>
    Public Overridable Function GetCausali(tipo As EnumTipoCausali, ByRef causali As String) As Boolean
        Dim strSql As String = ""
        Dim dt As DataTable = Nothing
        Dim strTD As String = ""

        Try
            causali = ""

            ' CAUSALI_FATTURA maps to TipoDocAtt "F" and CAUSALI_NOTACREDITO to "N". No other enum
            ' value is mapped here.
            If tipo = EnumTipoCausali.CAUSALI_FATTURA Then
                strTD = "F"
            ElseIf tipo = EnumTipoCausali.CAUSALI_NOTACREDITO Then
                strTD = "N"
            End If

            strSql = "SELECT DISTINCT CausaleAtt FROM HH_SIFE_CausaliAttive WHERE TipoDocAtt=" & CStrSQL(strTD)
            dt = Me.OpenRecordset(strSql)

            ' Each code after the first is joined with a leading comma; for example, rows A, B, C
            ' give "A,B,C". The query has no ORDER BY, so the order of codes follows whatever the
            ' database returns.
            For i As Integer = 0 To dt.Rows.Count - 1
                If causali = "" Then
                    causali = dt.Rows(i)("CausaleAtt").ToString()
                Else
                    causali += "," & dt.Rows(i)("CausaleAtt").ToString()
                End If
            Next

            Return True
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me)
        End Try
    End Function

    ''' <summary>
    ''' Reads the version and progress values from the release table. The method returns False when
    ''' the table check fails or anything throws.
    ''' </summary>
    Public Overridable Function GetDbVer(ByRef sDbVer As String, ByRef sDbProg As String) As Boolean
        Dim strSql As String = ""
        Dim strTable As String = "LANBERIA_FE_Release"


        Dim dtBase As DataTable = New DataTable()
        Dim bRet As Boolean = True

        Try


            ' The table is queried only when GetTableStructure returns True for it. Otherwise bRet
            ' becomes False and no SELECT is sent. dtBase is passed to that call and then replaced
            ' by the query result.
            If Me.GetTableStructure(strTable, False, dtBase) = True Then
                strSql = "SELECT * FROM " & strTable & " "
                dtBase = Me.OpenRecordset(strSql)
                ' With zero rows, both outputs keep the caller's values and the result is still
                ' True. With several rows, only the first is used.
                If dtBase.Rows.Count > 0 Then
                    sDbVer = dtBase.Rows(0).Item("hh_ver").ToString()
                    sDbProg = dtBase.Rows(0).Item("hh_prog").ToString()
                End If
            Else
                bRet = False
            End If
            Return bRet
        Catch ex As Exception
            ' Exceptions are swallowed and leave no error text, and the outputs may already have
            ' been partly assigned.
            Return False
        End Try
    End Function

#End Region

End Class

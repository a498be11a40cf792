' Data-access helpers for this class build SQL text from their arguments and run it through
' OpenRecordset for reads or Execute for writes. They cover a barcode caption for a registration,
' lookups from a lead, header and row fetches for orders, stock documents, offers and
' opportunities, and the link between a stock document and a row of the electronic purchase
' invoice table. Most link methods first call IsElettrPassivaEsistente, so a database without
' those columns gets a False or "not linked" answer instead of an SQL error. The three
' DocMag_SetDati/SetLegame writers match invoice rows by the document key columns, and among the
' shown methods only DocMag_LegameConFatturaElettrPassiva fills those columns, so it must run
' first or they update nothing. Read methods wrap failures in NTSException through GestError,
' while several write methods turn any failure into a False return.
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__APP
Imports System.Data.SqlClient
Imports System.Data.Common
Imports SytaVan.CLDHHBUSF
Imports [Shared] = SytaVan.Parametri.Parametri.Shared
Imports LanveRen.BusinessFile.Framework

Partial Public Class CLDHHBUSF
    Inherits CLD__BASE

#Region "Prima Nota: gestione integrazione custom con BF"


#Region "  ___ STAMPA BARCODE ASSOLUTO: RILEVAZIONE DEL TIPO DI BARCODE DELLA STAMPA   ___"

    ''' <summary>
    ''' Builds the caption "Reg. num. &lt;numero&gt; del &lt;data as dd/MM/yyyy&gt;" and appends "
    ''' prot. " plus the protocol list when at least one protocol is non-zero. For example,
    ''' numero=15, prot1=7/"A" and prot2=9/"" give "Reg. num. 15 del … prot. 7/A - 9". When
    ''' bLeggiDatiDaDb is True, the protocol arguments passed in are ignored and reloaded from the
    ''' registration rows. The function returns True on success and throws otherwise.
    ''' </summary>
    Public Overridable Function PrimaNota_GetInfoPerBarcode(ByVal bLeggiDatiDaDb As Boolean, ByVal codditt As String, _
                                          ByVal numero As Integer, ByVal data As Date, _
                                          ByVal prot1 As Integer, ByVal serieProt1 As String, _
                                          ByVal prot2 As Integer, ByVal serieProt2 As String, _
                                          ByRef strInfoBarcode As String) As Boolean
        Dim sSQL As String = ""
        Dim dtRec As DataTable = Nothing
        Dim strProt As String = ""
        Try
            strInfoBarcode = ""

            If (bLeggiDatiDaDb) Then
                ' The passed values are cleared first, so that zero rows, or more than two rows,
                ' leave no protocol at all instead of the caller's stale values.
                prot1 = 0 : serieProt1 = "" : prot2 = 0 : serieProt2 = ""

                ' DISTINCT collapses the registration rows to one row per protocol number and
                ' series pair. A registration with one protocol repeated on several rows therefore
                ' yields a single row.
                sSQL = "SELECT DISTINCT mi_numpro, mi_alfpro FROM moviva WHERE codditt=" & CStrSQL(codditt) & " AND mi_datreg=" & CDataSQL(data) & " AND mi_numreg=" & numero
                dtRec = Me.OpenRecordset(sSQL)

                ' Only exactly one or two distinct pairs are used, in the order the rows come
                ' back. With three or more pairs both protocols stay at 0 and the caption gets no
                ' " prot. " part.
                If (dtRec.Rows.Count = 2) Then
                    prot1 = NTSCInt(dtRec.Rows(0)("mi_numpro")) : serieProt1 = NTSCStr(dtRec.Rows(0)("mi_alfpro")).Trim()
                    prot2 = NTSCInt(dtRec.Rows(1)("mi_numpro")) : serieProt2 = NTSCStr(dtRec.Rows(1)("mi_alfpro")).Trim()

                ElseIf (dtRec.Rows.Count = 1) Then
                    prot1 = NTSCInt(dtRec.Rows(0)("mi_numpro")) : serieProt1 = NTSCStr(dtRec.Rows(0)("mi_alfpro")).Trim()
                End If
            End If

            ' A protocol of 0 counts as absent. The " - " separator is added only when a protocol
            ' is already in the text, and "/series" is added only when the series is not blank.
            If (prot1 <> 0) Then _
                strProt &= NTSCStr(IIf(strProt = "", "", " - ")) & prot1 & NTSCStr(IIf(serieProt1.Trim() = "", "", "/" & serieProt1))
            If (prot2 <> 0) Then _
                strProt &= NTSCStr(IIf(strProt = "", "", " - ")) & prot2 & NTSCStr(IIf(serieProt2.Trim() = "", "", "/" & serieProt2))

            ' gestione delle informazioni da riportare dentro il barcode in alto stampato sulle stampe  della Prima Nota (libera e iva)
            strInfoBarcode = "Reg. num. " & numero & " del " & Format(data, "dd/MM/yyyy")

            ' si aggiunge il prot: solo se NON è vuoto
            If (strProt.Trim() <> "") Then _
                strInfoBarcode &= " prot. " & strProt

            ' Success is reported only through True. Any failure leaves strInfoBarcode empty or
            ' partially built and raises the exception below.
            Return True

        Catch ex As Exception
            ' The exception is wrapped through GestError with this object and the application's
            ' error info, the same pattern the other read methods use.
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))

        End Try
    End Function

#End Region


#End Region


#Region "Lead: ritorna il cliente ad esso legato"

    ''' <summary>
    ''' codCliForn is reset to 0 first, so 0 means the lead was not found or has no account in
    ''' le_conto. When several rows match, the first one wins.
    ''' </summary>
    Public Overridable Function Lead_GetClienteAssociato(ByVal codditt As String, ByVal codLead As Integer, _
                                                              ByRef codCliForn As Integer) As Boolean
        Dim sSQL As String = ""
        Dim dtRec As DataTable = Nothing

        Try
            codCliForn = 0

            sSQL = "SELECT le_conto FROM leads WHERE codditt=" & CStrSQL(codditt) & " AND le_codlead=" & codLead
            dtRec = Me.OpenRecordset(sSQL)

            If (dtRec.Rows.Count > 0) Then _
                codCliForn = NTSCInt(dtRec.Rows(0)("le_conto"))

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))

        End Try
    End Function

#End Region

#Region "Lead: ritorna le Offerte in testvend associate al lead (= le offerte generate  tramite il lead)"

    ''' <summary>
    ''' The result holds the key columns of each offer header whose td_codlead is this lead: tipork,
    ''' anno, serie, numord and vers. Those are the arguments CRM_Offerte_GetTesta and
    ''' CRM_Offerte_GetRighe take. No match gives an empty table, not Nothing.
    ''' </summary>
    Public Overridable Function Lead_GetOfferteAssociate(ByVal codditt As String, ByVal codLead As Integer, _
                                                              ByRef dtOfferte As DataTable) As Boolean
        Dim sSQL As String = ""

        Try
            dtOfferte = Nothing

            sSQL = "SELECT codditt, td_tipork, td_anno, td_serie, td_numord, td_vers FROM testoff WHERE codditt=" & CStrSQL(codditt) & " AND td_codlead=" & codLead
            dtOfferte = Me.OpenRecordset(sSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))

        End Try
    End Function

#End Region

#Region "Lead: ritorna le Opportunita' associate al lead (= le opportunita' generate tramite il lead)"

    ''' <summary>
    ''' Returns codditt and op_codoppo for each opportunity whose op_codlead is this lead. Each
    ''' op_codoppo can be passed to CRM_Opportunita to load the full row.
    ''' </summary>
    Public Overridable Function Lead_GetOpportunitaAssociate(ByVal codditt As String, ByVal codLead As Integer, _
                                                              ByRef dtOpportunita As DataTable) As Boolean
        Dim sSQL As String = ""

        Try
            dtOpportunita = Nothing

            sSQL = "SELECT codditt, op_codoppo FROM opportun WHERE codditt=" & CStrSQL(codditt) & " AND op_codlead=" & codLead
            dtOpportunita = Me.OpenRecordset(sSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))

        End Try
    End Function

#End Region

#Region "Ordini: Estrazione righe e tesata"
    ''' <summary>
    ''' Returns all movord columns for one order key: company, type, year, series and number. The
    ''' result is set through the function name, so an exception is the only path that returns
    ''' nothing. An unknown key gives an empty table.
    ''' </summary>
    Public Overridable Function Ordini_GetRighe(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numord As Integer) As DataTable
        Dim sSQL As String = ""


        Try

            sSQL = "SELECT * FROM movord WHERE codditt=" & CStrSQL(codditt) & " AND mo_anno=" & anno & " AND mo_tipork=" & CStrSQL(tipork) & " AND mo_serie=" & CStrSQL(serie) & " AND mo_numord=" & numord
            Ordini_GetRighe = Me.OpenRecordset(sSQL)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' This is the header counterpart of Ordini_GetRighe, using the same five key values on the td_
    ''' columns of testord.
    ''' </summary>
    Public Overridable Function Ordini_GetTesta(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numord As Integer) As DataTable
        Dim sSQL As String = ""


        Try

            sSQL = "SELECT * FROM testord WHERE codditt=" & CStrSQL(codditt) & " AND td_anno=" & anno & " AND td_tipork=" & CStrSQL(tipork) & " AND td_serie=" & CStrSQL(serie) & " AND td_numord=" & numord
            Ordini_GetTesta = Me.OpenRecordset(sSQL)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

    End Function
#End Region


#Region "DocMag: Estrazione tesata"

    ''' <summary>
    ''' Loads the testmag header for the same five-part key that DocMag_GetRighe uses for the rows.
    ''' </summary>
    Public Overridable Function DocMag_GetTesta(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numdoc As Integer) As DataTable
        Dim sSQL As String = ""


        Try

            sSQL = "SELECT * FROM testmag WHERE codditt=" & CStrSQL(codditt) & " AND tm_anno=" & anno & " AND tm_tipork=" & CStrSQL(tipork) & " AND tm_serie=" & CStrSQL(serie) & " AND tm_numdoc=" & numdoc
            DocMag_GetTesta = Me.OpenRecordset(sSQL)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

    End Function
#End Region


#Region "Esistenza delle Elettr Passiva (esistono le colonne della tabella delle fatture passive)"

    ''' <summary>
    ''' Checks INFORMATION_SCHEMA for the 16 column names listed below on the invoice table and
    ''' returns True only when all 16 are found. A missing table yields zero rows and False, not an
    ''' exception. The check runs on every call, and every link method that calls it repeats the
    ''' query.
    ''' </summary>
    Public Overridable Function IsElettrPassivaEsistente() As Boolean
        Dim sSQL As String = ""
        Dim dt As DataTable

        Try


            sSQL = " Select  column_name FROM INFORMATION_SCHEMA.columns WHERE table_name = 'LANBERIA_FEPA_Fatture' "
            sSQL = sSQL & " And column_name in('ie_nome_fattura','ie_id_sdi','ie_dataScarico','codditt','ie_numDocDocMag',"
            sSQL = sSQL & " 'ie_serieDocMag','ie_tiporkDocMag','ie_annoDocMag','ie_datreg','ie_numreg','ie_tregiva',"
            sSQL = sSQL & " 'ie_nregiva','ie_numpro','ie_alfpro','ie_dtcomiva','ie_escomp')"
            dt = Me.OpenRecordset(sSQL)

            ' The count must be exactly 16. Fewer means a column is missing. More can only come
            ' from a same-named table existing in another schema, because the query does not
            ' filter by schema.
            If dt.Rows.Count <> 16 Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

    End Function
#End Region


#Region "DocMag - BO: ritorna le informazioni sulla fattura elettr da cui proviene il doc.mag."

    ''' <summary>
    ''' Looks up the invoice row linked to the given stock document and reports whether one exists,
    ''' together with its file name and idSdi. idSdi is assigned only when a row is found, so
    ''' callers should read it only when bLegata is True.
    ''' </summary>
    Public Overridable Function DocMag_IsLegataConFattElettrPassiva(ByVal codditt As String, ByVal anno As Integer, ByVal tipork As String, ByVal serie As String, _
                                                                    ByVal numDoc As Integer, _
                                                                    ByRef bLegata As Boolean, ByRef nomeFattElettr As String, ByRef idSdi As String) As Boolean
        Dim sSQL As String = ""
        Dim dtRec As DataTable = Nothing

        Try
            bLegata = False
            nomeFattElettr = ""

            ' Without the invoice columns the document is reported as not linked, and the call
            ' still succeeds with True.
            If Not (Me.IsElettrPassivaEsistente()) Then
                bLegata = False
                Return True
            End If

            sSQL = "SELECT ie_nome_fattura, ie_id_sdi, ie_dataScarico " &
                   "FROM LANBERIA_FEPA_Fatture    " &
                   "Where codditt = " & CStrSQL(codditt) & "   " &
                   "And ie_numDocDocMag = " & numDoc & "   " &
                   "And ie_serieDocMag = " & CStrSQL(serie) & "   " &
                   "And ie_tiporkDocMag = " & CStrSQL(tipork) & "   " &
                   "And ie_annoDocMag = " & anno


            dtRec = Me.OpenRecordset(sSQL)

            ' If several invoice rows carry the same document key, only the first row's name and
            ' idSdi are returned.
            If (dtRec.Rows.Count > 0) Then
                bLegata = True
                nomeFattElettr = NTSCStr(dtRec.Rows(0)("ie_nome_fattura"))
                idSdi = NTSCStr(dtRec.Rows(0)("ie_id_sdi"))
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))

        End Try
    End Function

#End Region

#Region "DocMag - Salvataggio: mantiene il legame al movimento per l'annullo del documento (se fatto con BF v3.6116)"

    ''' <summary>
    ''' When bSalvataggio is True, writes the document key into the invoice row identified by file
    ''' name and idSdi. When False, resets those key columns to ''/0, which breaks the link. The row
    ''' is matched on name and idSdi only, without codditt. It returns False when the columns are
    ''' missing, and also when an error occurs, because the Catch only fills strErrore and the
    ''' function then ends with its default Boolean value.
    ''' </summary>
    Public Overridable Function DocMag_LegameConFatturaElettrPassiva(ByVal bSalvataggio As Boolean, ByVal tipork As String, ByVal anno As Short, _
                                         ByVal serie As String, ByVal numDoc As Integer, _
                                         ByVal nomeFatturaElettr As String, ByVal idSdi As String, _
                                         ByRef strErrore As String) As Boolean
        Dim sSQL As String = ""

        Try

            If Not (Me.IsElettrPassivaEsistente()) Then
                Return False
            End If

            If (bSalvataggio) Then
                ' anno arrives as Short and is turned into text with CStr before being placed in
                ' the statement.
                sSQL = "UPDATE LANBERIA_FEPA_Fatture SET ie_tiporkDocMag = " & CStrSQL(tipork) &
                        ", ie_annoDocMag = " & CStr(anno) &
                        ", ie_serieDocMag = " & CStrSQL(serie) &
                        ", ie_numDocDocMag = " & numDoc &
                        " WHERE ie_nome_fattura = " & CStrSQL(nomeFatturaElettr) &
                        " and ie_id_sdi = " & CStrSQL(idSdi)
                Me.Execute(sSQL)

            Else
                ' Empty strings and zeros are the unlinked state. After this update, the key-based
                ' lookups and writers in this class no longer match this invoice row for the
                ' document.
                sSQL = "UPDATE LANBERIA_FEPA_Fatture SET ie_tiporkDocMag = '', ie_annoDocMag = 0, ie_serieDocMag = '', ie_numDocDocMag = 0" &
                       " WHERE ie_nome_fattura = " & CStrSQL(nomeFatturaElettr) &
                        " and ie_id_sdi = " & CStrSQL(idSdi)
                Me.Execute(sSQL)

            End If

            Return True

        Catch ex As Exception
            ' The full exception text, including the stack, goes back in strErrore, and nothing is
            ' rethrown.
            strErrore = ex.ToString
        End Try

    End Function

#End Region

#Region "DocMag - Salvataggio: effettua il legame e i dati registrati della Prima Nota"

    ''' <summary>
    ''' Stamps the registration number and date onto every invoice row linked to the document key.
    ''' The inner Try wraps errors in NTSException, and the outer Catch turns that into False, so
    ''' callers never see an exception. False therefore covers both missing columns and SQL
    ''' failures. Zero matched rows still returns True.
    ''' </summary>
    Public Overridable Function DocMag_SetLegameRegPrimaNota(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, _
                                                             ByVal serie As String, ByVal numDoc As Integer, _
                                                             ByVal numReg As Integer, ByVal dataReg As Date) As Boolean
        Try
            Dim sSQL As String = ""

            Try

                If Not (Me.IsElettrPassivaEsistente()) Then
                    Return False
                End If


                sSQL = "UPDATE LANBERIA_FEPA_Fatture " &
                       " SET    ie_datreg = " & CDataSQL(dataReg) & "   " &
                                ",ie_numreg = " & numReg & " " &
                       "WHERE    codditt = " & CStrSQL(codditt) & "   " &
                                "And ie_numDocDocMag = " & numDoc & "   " &
                                "And ie_serieDocMag = " & CStrSQL(serie) & "   " &
                                "And ie_tiporkDocMag = " & CStrSQL(tipork) & "   " &
                                "And ie_annoDocMag = " & anno
                Me.Execute(sSQL)

                Return True

            Catch ex As Exception
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))

            End Try

        Catch ex As Exception
            Return False

        End Try

    End Function

#End Region


#Region "DocMag - Dati in aggiunti usati in Prima Nota: Escomp"
    ''' <summary>
    ''' Writes ie_escomp on the invoice rows linked to the document key. Unlike the other writers,
    ''' there is no IsElettrPassivaEsistente check: a missing column makes the UPDATE fail, and the
    ''' nested Try/Catch turns that failure into False.
    ''' </summary>
    Public Overridable Function DocMag_SetDatiRegContByPrinot(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, _
                                                             ByVal serie As String, ByVal numDoc As Integer, _
                                                              ByVal escomp As Integer) As Boolean
        Try
            Dim sSQL As String = ""

            Try

                sSQL = "UPDATE LANBERIA_FEPA_Fatture  " &
                      "SET    ie_escomp = " & escomp & " " &
                      "WHERE    codditt = " & CStrSQL(codditt) & "   " &
                               "And ie_numDocDocMag = " & numDoc & "   " &
                               "And ie_serieDocMag = " & CStrSQL(serie) & "   " &
                               "And ie_tiporkDocMag = " & CStrSQL(tipork) & "   " &
                               "And ie_annoDocMag = " & anno
                Me.Execute(sSQL)

                Return True
            Catch ex As Exception
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
            End Try

        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region


#Region "DocMag - Dati in aggiunti usati in Erp: Tregiva.Nregiva e Moviva della Prima Nota"

    ''' <summary>
    ''' Copies the VAT register type and number, protocol number and series, and the VAT competence
    ''' date onto every invoice row linked to the document key. As in the other writers, any error
    ''' is wrapped and then swallowed into a False return. A key that matches no row still returns
    ''' True.
    ''' </summary>
    Public Overridable Function DocMag_SetDatiRegIvaByMovIva(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, _
                                                             ByVal serie As String, ByVal numDoc As Integer, _
                                                             ByVal tregiva As String, ByVal nregiva As Integer, ByVal numpro As Integer, ByVal alfpro As String, _
                                                             ByVal datCompIva As Date) As Boolean
        Try
            Dim sSQL As String = ""

            Try


                sSQL = "UPDATE LANBERIA_FEPA_Fatture  " &
                       "SET    ie_tregiva = " & CStrSQL(tregiva) & "   " &
                                ",ie_nregiva = " & nregiva & "   " &
                                ",ie_numpro = " & numpro & "   " &
                                ",ie_alfpro = " & CStrSQL(alfpro) & "   " &
                                ",ie_dtcomiva = " & CDataSQL(datCompIva) & " " &
                       "WHERE    codditt = " & CStrSQL(codditt) & "   " &
                                "And ie_numDocDocMag = " & numDoc & "   " &
                                "And ie_serieDocMag = " & CStrSQL(serie) & "   " &
                                "And ie_tiporkDocMag = " & CStrSQL(tipork) & "   " &
                                "And ie_annoDocMag = " & anno
                Me.Execute(sSQL)

                Return True

            Catch ex As Exception
                Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))

            End Try

        Catch ex As Exception
            Return False

        End Try

    End Function

#End Region

#Region "DocMag - Righe Doc"

    ''' <summary>
    ''' Loads all movmag rows for the same five-part key that DocMag_GetTesta uses on testmag.
    ''' </summary>
    Public Overridable Function DocMag_GetRighe(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numdoc As Integer) As DataTable
        Dim sSQL As String = ""


        Try

            sSQL = "SELECT * FROM movmag WHERE codditt=" & CStrSQL(codditt) & " AND mm_anno=" & anno & " AND mm_tipork=" & CStrSQL(tipork) & " AND mm_serie=" & CStrSQL(serie) & " AND mm_numdoc=" & numdoc
            DocMag_GetRighe = Me.OpenRecordset(sSQL)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

    End Function

#End Region

#Region "CRM - Offerte - Righe e tesata"
    ''' <summary>
    ''' The offer number is matched against mo_numord, and the version against mo_vers. Passing the
    ''' wrong version returns another revision's rows or an empty table.
    ''' </summary>
    Public Overridable Function CRM_Offerte_GetRighe(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numoff As Integer, ByVal versione As Integer) As DataTable
        Dim sSQL As String = ""


        Try

            sSQL = "SELECT * FROM movoff WHERE codditt=" & CStrSQL(codditt) & " AND mo_anno=" & anno & " AND mo_tipork=" & CStrSQL(tipork) & " AND mo_serie=" & CStrSQL(serie) & " AND mo_numord=" & numoff & " AND mo_vers=" & versione
            CRM_Offerte_GetRighe = Me.OpenRecordset(sSQL)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

    End Function

    ''' <summary>
    ''' This is the header counterpart of CRM_Offerte_GetRighe, keyed on the td_ columns of testoff
    ''' with the same number and version.
    ''' </summary>
    Public Overridable Function CRM_Offerte_GetTesta(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numoff As Integer, ByVal versione As Integer) As DataTable
        Dim sSQL As String = ""


        Try

            sSQL = "SELECT * FROM testoff WHERE codditt=" & CStrSQL(codditt) & " AND td_anno=" & anno & " AND td_tipork=" & CStrSQL(tipork) & " AND td_serie=" & CStrSQL(serie) & " AND td_numord=" & numoff & " AND td_vers=" & versione
            CRM_Offerte_GetTesta = Me.OpenRecordset(sSQL)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

    End Function
#End Region

#Region "CRM - Offerta: confronto tra 2 righe"
    ''' <summary>
    ''' Returns the rows of the new offer/version whose mo_riga has no row with the same number in
    ''' the old offer/version, within the same company, type, year and series. Only row numbers are
    ''' compared, not contents. For example, old rows 1,2,3 against new rows 1,2,4,5 give 4 and 5.
    ''' Removed rows and changed rows are not reported.
    ''' </summary>
    Public Overridable Function CRM_Offerte_RigheInNuovoENonInVecchio(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, _
                                                   ByVal serie As String, _
                                                   ByVal numOffOld As Integer, ByVal versioneOld As Integer, _
                                                   ByVal numOffNew As Integer, ByVal versioneNew As Integer, _
                                                   ByRef dtDifferenze As DataTable) As Boolean
        Dim sSQL As String = ""

        Try

            ' The old-offer number and version filters sit in the RIGHT JOIN's ON clause, so every
            ' new row survives the join. The IS NULL test then keeps only the new rows without a
            ' match. Moving those filters to WHERE would discard every unmatched row and always
            ' return an empty table.
            sSQL = "SELECT DISTINCT N.codditt, N.mo_tipork, N.mo_anno, N.mo_serie, N.mo_numord, N.mo_vers, N.mo_riga " &
                    "FROM movoff O " &
                    "RIGHT JOIN movoff N ON O.codditt=N.codditt AND O.mo_tipork=N.mo_tipork AND O.mo_anno=N.mo_anno AND O.mo_serie=N.mo_serie AND O.mo_riga=N.mo_riga AND O.mo_numord=" & numOffOld & " AND O.mo_vers=" & versioneOld & _
                    "WHERE N.codditt=" & CStrSQL(codditt) & " AND N.mo_anno=" & anno & " AND N.mo_tipork=" & CStrSQL(tipork) & " AND N.mo_serie=" & CStrSQL(serie) & " AND N.mo_numord=" & numOffNew & " AND N.mo_vers=" & versioneNew & _
                    " AND O.mo_riga IS NULL"
            dtDifferenze = Me.OpenRecordset(sSQL)

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

    End Function
#End Region

#Region "Opportunita'"
    ''' <summary>
    ''' Returns the full opportun row for one opportunity code, for example one taken from
    ''' Lead_GetOpportunitaAssociate. An unknown code gives an empty table.
    ''' </summary>
    Public Overridable Function CRM_Opportunita(ByVal codditt As String, ByVal codOpportunita As Integer) As DataTable
        Dim sSQL As String = ""


        Try

            sSQL = "SELECT * FROM opportun WHERE codditt=" & CStrSQL(codditt) & " AND op_codoppo=" & codOpportunita
            CRM_Opportunita = Me.OpenRecordset(sSQL)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))
        End Try

    End Function
#End Region


#Region "DocMagazz - NWC - Console Fatt.Elettr.: Estrazione hh_id_businessfile del doc. mag."

    ''' <summary>
    ''' idBusinessFile stays 0 both when the console table is absent and when the document has no
    ''' row in it. When several rows match, the first value is used.
    ''' </summary>
    Public Overridable Function FattElettr_GetIdConsoleBusinessFile(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, _
                                                                    ByVal serie As String, ByVal numDoc As Integer, _
                                                                    ByRef idBusinessFile As Integer) As Boolean
        Dim sSQL As String = ""
        Dim dtRec As DataTable = Nothing

        Try
            idBusinessFile = 0

            Try
                ' WHERE 1=0 reads no data from the table but fails if the table cannot be queried.
                ' Any exception here is treated as "no console" and returns True with 0.
                sSQL = "SELECT COUNT(*) FROM LANBERIA_FE_TestMag WHERE 1=0"
                dtRec = Me.OpenRecordset(sSQL)
            Catch ex As Exception
                Return True
            End Try

            sSQL = "SELECT hh_id_businessfile FROM LANBERIA_FE_TestMag WHERE codditt=" & CStrSQL(codditt) & " AND hh_anno=" & anno & " AND hh_tipork=" & CStrSQL(tipork) & " AND hh_serie=" & CStrSQL(serie) & " AND hh_numdoc=" & numDoc
            dtRec = Me.OpenRecordset(sSQL)

            If (dtRec.Rows.Count > 0) Then
                idBusinessFile = NTSCInt(dtRec.Rows(0)("hh_id_businessfile"))
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))

        End Try
    End Function
#End Region

#Region "DocMag - NWC - Console Fatt.Elettr.: Controlla se la fatt.elettr. è creata e quindi si può fare la generazione delle scritture in contab. dalla console"

    ''' <summary>
    ''' Uses the same table probe as FattElettr_GetIdConsoleBusinessFile and returns True with
    ''' isExist False when the table cannot be queried. isExist becomes True only when a row for the
    ''' document has hh_xxtipobf greater than 0. Rows with 0 or less do not count.
    ''' </summary>
    Public Overridable Function FattElettr_IsExistInConsole(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, _
                                                                    ByVal serie As String, ByVal numDoc As Integer, _
                                                                    ByRef isExist As Boolean) As Boolean
        Dim sSQL As String = ""

        Try
            isExist = False

            Try
                sSQL = "SELECT COUNT(*) FROM LANBERIA_FE_TestMag WHERE 1=0"
                Me.OpenRecordset(sSQL)
            Catch ex As Exception
                Return True
            End Try

            sSQL = "SELECT hh_Id_DatiGenerali FROM LANBERIA_FE_TestMag WHERE hh_xxtipobf>0 and  codditt=" & CStrSQL(codditt) & " AND hh_anno=" & anno & " AND hh_tipork=" & CStrSQL(tipork) & " AND hh_serie=" & CStrSQL(serie) & " AND hh_numdoc=" & numDoc
            If Me.OpenRecordset(sSQL).Rows.Count > 0 Then
                isExist = True
            End If

            Return True

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, "", Me.oApp.InfoError))

        End Try
    End Function
#End Region

    End Class

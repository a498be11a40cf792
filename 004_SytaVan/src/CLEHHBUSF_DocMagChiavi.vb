' Builds the key lists used to save and map archived data for a document's header and rows, and
' runs automatic archiving for that document. All methods read the header from the first row of
' the TESTA table in the Entity's dsShared, cast to CLEVEBOLL, so that table must hold at least
' one row before any of them is called. DocMag_CreaArrayValoriChiavi and
' DocMagRighe_CreaArrayValoriChiavi gather identifiers and pass them to CLEHHCRAR, which fills the
' ListaInfoSalvataggio of a fresh ClsBusSalvataggio. DocMagRighe_AggiornamentoDati feeds those row
' keys into AggiornaDati and AggiornamentoMappatura, and DocMag_ArchiviazioneAutomatica checks the
' preconditions, generates PDFs and archives them. Every function routes exceptions to
' GestException and then returns the Boolean default, False.
Imports SytaVan.CLN__STD
Imports Lanveren.BusinessObject.Utilities.Utility

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region " MESSAGGI "
    ''' <summary>
    ''' Shown when the caller reports that the user is not authorised by the licence.
    ''' </summary>
    ' MSG_LICENZE_ESAURITE: declared in CLEHHBUSF_OrdiniChiavi.vb.
'    Public Const MSG_LICENZE_ESAURITE As String = "Attenzione! " & vbCrLf &
'             "E' stato raggiunto il limite massimo delle attivazioni per utente dei Moduli contenuti nella licenza di Business File." & vbCrLf &
'             "Tutte le funzionalità integrate con Business File sono disattivate. " & vbCrLf &
'             "Verificare che non siano aperti più programmi di Business File rispetto al numero di utenze acquistate controllando il numero di utenti connessi con il programma di verifica"

#End Region

    ''' <summary>
    ''' Refreshes stored data and mapping for each row that has associated documents, one row at a
    ''' time, under the header's document type and series.
    ''' </summary>
    Public Overridable Function DocMagRighe_AggiornamentoDati() As Boolean
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing
        Dim dtRigheDocAssociati As DataTable = Nothing
        Dim dtRigheAltre As DataTable = Nothing
        Dim dtRiga As DataTable = Nothing
        Dim oCleBoll As CLEVEBOLL = Nothing
        Try
            oCleBoll = CType(Entity, CLEVEBOLL)
            ' Stops before any work unless both the Me indexer check on this method's name and the
            ' non-interactive archiving flag are true.
            If Not Me("DocMagRighe_AggiornamentoDati") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False

            ' Splits the document rows into those with associated documents and the rest; only the
            ' first table is processed below.
            If Not DocMagRighe_GetRigheConDocAssociati(dtRigheDocAssociati, dtRigheAltre) Then Return False

            If dtRigheDocAssociati IsNot Nothing Then
                dtRiga = New DataTable
                ' The clone copies the schema without rows, so each source row can be imported on
                ' its own below.
                dtRiga = dtRigheDocAssociati.Clone
                For Each dtrRiga As DataRow In dtRigheDocAssociati.Rows
                    informazioniSalvataggio = New ClsBusSalvataggio
                    ' Clearing before each import keeps dtRiga at exactly one row, which the
                    ' single-row key builder reads as Rows(0).
                    dtRiga.Clear()
                    dtRiga.ImportRow(dtrRiga)
                    ' Flags False, False, False: not for display, single row, existing document,
                    ' so the saved document number is used.
                    DocMagRighe_CreaArrayValoriChiavi(False, False, False, dtRiga, informazioniSalvataggio)
                    AggiornaDati("DOC_MAG_RIGHE", informazioniSalvataggio)
                    ' Rebuilds the keys for mapping, because the callee always assigns a new
                    ' ClsBusSalvataggio to the ByRef argument instead of reusing the one passed to
                    ' AggiornaDati.
                    DocMagRighe_CreaArrayValoriChiavi(False, False, False, dtRiga, informazioniSalvataggio)
                    AggiornamentoMappatura("DOC_MAG_RIGHE", NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", informazioniSalvataggio)
                Next
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds header-level save keys from the header table and the distinct values found in the
    ''' body table; the ByRef argument is always replaced with a new instance.
    ''' </summary>
    Public Overridable Function DocMag_CreaArrayValoriChiavi(ByVal bPerVisualizzazione As Boolean, ByVal dtTestaOrig As DataTable, ByVal dtCorpoOrig As DataTable, ByRef informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Dim dtArticoli As DataTable = Nothing
        Dim dtCommesse As DataTable = Nothing
        Dim strCampi() As String = Nothing
        Dim bVisArticoli As Boolean = False
        Dim bVisCommesse As Boolean = False
        Dim bVisCentri As Boolean = False
        ' These defaults are kept when no stored header is found, so the callee then receives
        ' 1/1/1900 and zeros.
        Dim dDatregef As Date = #1/1/1900#
        Dim lNumregef As Integer = 0
        Dim strTipork As String = ""
        Dim nAnno As Integer = 0
        Dim strSerie As String = ""
        Dim lNumdoc As Integer = 0
        Dim strDitta As String = ""
        Dim dtTesta As DataTable = Nothing
        Dim bVisLotti As Boolean = False
        Dim dtCentri As DataTable = Nothing
        Dim lConto As Integer = 0
        Dim lCoddest As Integer = 0
        Dim bVisLeads As Boolean = False
        Dim bVisLeadConto As Boolean = False
        Dim bVisLeadDest As Boolean = False
        Dim listaLeads As List(Of Integer) = Nothing
        Dim lCommeca As Integer = 0
        Dim lCodcena As Integer = 0
        Dim dtLotti As DataTable = Nothing
        Try
            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New ClsBusSalvataggio

            ' Each lookup table holds one row per distinct value; lots are distinct by lot and
            ' article together, so lot 5 on two different articles gives two rows.
            strCampi = New String() {"ec_codart"}
            dtArticoli = GetDistinctDataTable(dtCorpoOrig, strCampi)
            strCampi = New String() {"ec_commeca"}
            dtCommesse = GetDistinctDataTable(dtCorpoOrig, strCampi)
            strCampi = New String() {"ec_codcena"}
            dtCentri = GetDistinctDataTable(dtCorpoOrig, strCampi)
            strCampi = New String() {"ec_lotto", "ec_codart"}
            dtLotti = GetDistinctDataTable(dtCorpoOrig, strCampi)

            strDitta = NTSCStr(dtTestaOrig.Rows(0)("codditt"))
            strTipork = NTSCStr(dtTestaOrig.Rows(0)("et_tipork"))
            nAnno = NTSCInt(dtTestaOrig.Rows(0)("et_anno"))
            strSerie = NTSCStr(dtTestaOrig.Rows(0)("et_serie"))
            lNumdoc = DocMag_Ordini_Testa_GetCampoNumero(dtTestaOrig.Rows(0))
            lConto = NTSCInt(dtTestaOrig.Rows(0)("et_conto"))
            lCoddest = NTSCInt(dtTestaOrig.Rows(0)("et_coddest"))

            ' The forced-visibility flags are read only for display; otherwise every visibility
            ' flag passed below stays False.
            If bPerVisualizzazione Then
                If Not VisualizzazioneForzataDocAltriElementi("BSVEBOLL", bVisArticoli, bVisCommesse, bVisCentri, bVisLeadConto, bVisLeadDest, bVisLotti) Then Return False
                bVisLeads = bVisLeadConto Or bVisLeadDest
            End If

            ' The lead list is resolved for both modes, from the company, account and destination
            ' on the header.
            If Not GetListaLeads(strDitta, lConto, lCoddest, bPerVisualizzazione, bVisLeadConto, bVisLeadDest, listaLeads) Then Return False

            ' Registration number and date, job and cost centre come from the stored header, not
            ' from dtTestaOrig.
            dtTesta = ocldHhBusF.DocMag_GetTesta(strDitta, strTipork, nAnno, strSerie, lNumdoc)
            If dtTesta IsNot Nothing AndAlso dtTesta.Rows.Count > 0 Then
                dDatregef = NTSCDate(dtTesta.Rows(0)("tm_datregef"))
                lNumregef = NTSCInt(dtTesta.Rows(0)("tm_numregef"))
                lCommeca = NTSCInt(dtTesta.Rows(0)("tm_commeca"))
                lCodcena = NTSCInt(dtTesta.Rows(0)("tm_codcena"))
            End If

            ' The callee fills ListaInfoSalvataggio; its failure makes this method return False
            ' without an exception.
            If Not CLEHHCRAR.DocMag_CreazioneChiaviSalvataggio(oApp.Db.Nome, strDitta, strTipork, nAnno, strSerie, lNumdoc, lConto, listaLeads, dtArticoli, dtCommesse, dtCentri, dtLotti, lNumregef, dDatregef, lCommeca, lCodcena, bVisArticoli, bVisCommesse, bVisCentri, bVisLotti, bVisLeads, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds save keys either for the single row in dtRiga or, when bAllRighe is True, for all
    ''' rows of the document, identified only by header fields.
    ''' </summary>
    Public Overridable Function DocMagRighe_CreaArrayValoriChiavi(ByVal bPerVisualizzazione As Boolean, ByVal bAllRighe As Boolean, ByVal bNew As Boolean, ByVal dtRiga As DataTable, ByRef informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Dim oCleBoll As CLEVEBOLL = Nothing
        Dim strCodart As String = ""
        Dim lCommeca As Integer = 0
        Dim lNumdoc As Integer = 0
        Dim bCollega As Boolean = True
        Dim bDummy As Boolean = False
        Dim bVisCommesse As Boolean = False
        Dim bVisCentri As Boolean = False
        Dim bVisLotti As Boolean = False
        Dim lCodcena As Integer = 0
        Dim strDitta As String = ""
        Dim lConto As Integer = 0
        Dim listaLeads As List(Of Integer) = Nothing
        Dim lCoddest As Integer = 0
        Dim lLotto As Integer = 0
        Dim strLottoAlfa As String = ""
        Try
            If Not Test_BusinessFile() Then Return False

            ' Header-to-row linking is requested only for existing documents; for example
            ' bCollegaTestateConRighe True with bNew True gives False.
            bCollega = bCollegaTestateConRighe And Not bNew

            informazioniSalvataggio = New ClsBusSalvataggio
            oCleBoll = CType(Entity, CLEVEBOLL)

            ' Without a header row there are no company, type, year or series to build keys from.
            If oCleBoll.dsShared Is Nothing OrElse oCleBoll.dsShared.Tables.Count = 0 OrElse oCleBoll.dsShared.Tables("TESTA").Rows.Count = 0 Then Return False

            ' dtRiga is needed only for the single-row path and is ignored when all rows are
            ' requested.
            If Not bAllRighe Then
                If dtRiga Is Nothing OrElse dtRiga.Rows.Count = 0 Then Return False
            End If

            If Not bNew Then
                lNumdoc = DocMag_Ordini_Testa_GetCampoNumero(oCleBoll.dsShared.Tables("TESTA").Rows(0))
            Else
                ' New documents use IdArchRighePerDocNuovi as their number;
                ' GetIdArchRighePerDocNuovi is called only while it is still 0, and the value is
                ' reused afterwards.
                If IdArchRighePerDocNuovi = 0 AndAlso Not GetIdArchRighePerDocNuovi() Then Return False
                lNumdoc = IdArchRighePerDocNuovi
            End If

            ' bDummy absorbs the article and lead flags, which the row keys do not use.
            If bPerVisualizzazione AndAlso Not VisualizzazioneForzataDocAltriElementi("BSVEBOLL", bDummy, bVisCommesse, bVisCentri, bDummy, bDummy, bVisLotti) Then Return False

            If Not bAllRighe Then
                strCodart = NTSCStr(dtRiga.Rows(0)("mm_codart"))
                lCommeca = NTSCInt(dtRiga.Rows(0)("mm_commeca"))
                lCodcena = NTSCInt(dtRiga.Rows(0)("mm_codcena"))
                strDitta = NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("codditt"))
                lConto = NTSCInt(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_conto"))
                lCoddest = NTSCInt(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_coddest"))
                lLotto = NTSCInt(dtRiga.Rows(0)("mm_lotto"))

                ' Both lead visibility flags are passed as False here, unlike the header-level
                ' builder.
                If Not GetListaLeads(strDitta, lConto, lCoddest, bPerVisualizzazione, False, False, listaLeads) Then Return False

                ' The numeric lot from mm_lotto is resolved together with the article into the
                ' alphanumeric code that goes into the keys.
                If Not GetLottiCodiceAlfanumerico(strDitta, strCodart, lLotto, strLottoAlfa) Then Return False

                If Not CLEHHCRAR.DocMagRiga_CreazioneChiaviSalvataggio(oApp.Db.Nome, strDitta,
                        NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")),
                        NTSCInt(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_anno")),
                        NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")),
                        lNumdoc, NTSCInt(dtRiga.Rows(0)("mm_riga")), lConto, listaLeads, strCodart, lCommeca, lCodcena, lLotto, strLottoAlfa,
                        bCollega, bVisCommesse, bVisCentri, bVisLotti, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False
            Else
                ' The all-rows keys need only the database name, the header identifiers and the
                ' document number.
                If Not CLEHHCRAR.DocMagRigaAll_CreazioneChiaviSalvataggio(oApp.Db.Nome,
                        NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("codditt")),
                        NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")),
                        NTSCInt(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_anno")),
                        NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")),
                        lNumdoc, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Archives the document automatically; on a refused precondition it sets strErrore and
    ''' enumResultType and returns False.
    ''' </summary>
    Public Overridable Function DocMag_ArchiviazioneAutomatica(ByVal informazioniSalvataggio As ClsBusSalvataggio, ByVal bArchiviazioneMassiva As Boolean, ByRef strErrore As String, ByVal bUtenteLicAutoriz As Boolean, ByRef enumResultType As enumArchAutoResultType) As Boolean
        Dim nIdArchivio As Integer = 0
        Dim strFiles() As String = Nothing
        Dim oCleBoll As CLEVEBOLL = Nothing
        Try
            If Not Test_BusinessFile() Then Return False

            oCleBoll = CType(Entity, CLEVEBOLL)

            ' The archivability check comes before the licence check, so when both fail the caller
            ' gets NoArchAuto. nIdArchivio is filled here and reused for the archive call.
            If Not ArchiviazioneAutomaticaPossibile("DOC_MAG", NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", nIdArchivio, bArchiviazioneMassiva) Then
                strErrore = MSG_NOARCHIAUTO_DOC_ELAB
                enumResultType = enumArchAutoResultType.NoArchAuto
                Return False
            End If

            ' The licence result is supplied by the caller; this method does not check it itself.
            If Not bUtenteLicAutoriz Then
                strErrore = MSG_LICENZE_ESAURITE
                enumResultType = enumArchAutoResultType.NoArchAutoLicenzaUtente
                Return False
            End If

            ' PDFs are produced only after both checks pass. If generation fails, strErrore and
            ' enumResultType are left unchanged.
            If Not DocMag_GeneraPDF(strFiles) Then Return False

            ' Archives the generated files under the same document type, series and archive id
            ' found by the earlier check. Errors from this step are returned through strErrore.
            If Not EseguiArchiviazioneAutomatica("DOC_MAG", NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", informazioniSalvataggio, nIdArchivio, strFiles, bArchiviazioneMassiva, strErrore) Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

End Class

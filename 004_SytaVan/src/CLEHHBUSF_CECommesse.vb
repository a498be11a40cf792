' Builds key lists for a business-file SDK and uses them to delete, archive, display or insert
' documents linked to drawing and tool rows, to DOC_MAG, ORDINI and COLLAUDO documents and to
' VERSIONI_DB records; it also reads per-module options through oCldBase.GetSettingBus. Most
' public operations follow one chain: a gate through the class indexer keyed by the method's own
' name, a readiness check on the SDK and the selected row, then a *_CreaArrayValoriChiavi step
' that fills a ClsBusSalvataggio through CLEHHCRAR. The last step is a call to CancellaDati,
' ArchiviazioneBatch or VisualizzazioneDaSdk. Each step signals failure by returning False, and
' callers stop at the first False; exceptions are passed to GestException instead of propagating.
' Shared state comes from inherited members such as oApp, objSdk, strDittaCorrente, FormChiamante
' and bVisualizzaTastoArchiviazione.
Imports System.IO
Imports Lanveren.BusinessFile.Framework
Imports System.Windows.Forms
Imports BusinessObject

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ''' <summary>
    ''' Deletes the stored documents of a drawing row: it returns True only after the gate, the
    ''' row-state test, key construction and CancellaDati on object CE_DISEGNI have all succeeded.
    ''' </summary>
    Public Overridable Function CE_Disegno_Cancellazione(ByVal drCorrente As DataRow) As Boolean

        ' The key holder starts as Nothing and is allocated through the ByRef parameter of
        ' CE_Disegno_CreaArrayValoriChiavi, so it is usable only when that call returns True.
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        ' Setting the result to False first means that every early Exit Function and every caught
        ' exception yield False; True is assigned only as the last step.
        CE_Disegno_Cancellazione = False

        ' The gate combines the class indexer, queried with this method's name, and
        ' bVisualizzaTastoArchiviazione. Or does not short-circuit, so both operands are
        ' evaluated, and either being False ends the call silently.
        Try

            'verifico se che bisogna fare
            If Not Me("CE_Disegno_Cancellazione") Or Not bVisualizzaTastoArchiviazione Then
                Exit Function
            End If

            ' A missing row, or one that is Added or Modified, is rejected. A Deleted row passes,
            ' and that is why the key values below are read from DataRowVersion.Original: a
            ' deleted row in ADO.NET exposes only its original values.
            If Not CE_Disegno_TestEventiBusinessFilePossibili(drCorrente) Then
                Exit Function
            End If

            'Creo array informazioni salvataggio
            If Not CE_Disegno_CreaArrayValoriChiavi(informazioniSalvataggio, NTSCStr(drCorrente("codditt", DataRowVersion.Original)),
                                                         NTSCStr(drCorrente("cect_cod_disegno", DataRowVersion.Original)),
                                                         NTSCStr(drCorrente("cect_part_number", DataRowVersion.Original)),
                                                         NTSCInt(drCorrente("cect_cod_cliente", DataRowVersion.Original)),
                                                         NTSCInt(drCorrente("cect_cod_tipologia", DataRowVersion.Original)),
                                                         NTSCInt(drCorrente("cect_cod_nr_disegno", DataRowVersion.Original)),
                                                         NTSCStr(drCorrente("cect_cod_revisione", DataRowVersion.Original)),
                                                         NTSCInt(drCorrente("cect_cod_categoria_bf", DataRowVersion.Original))) Then
                Exit Function
            End If

            ' CancellaDati receives the object name CE_DISEGNI and the built keys; when it fails,
            ' this method adds no message of its own.
            If Not CancellaDati("CE_DISEGNI", informazioniSalvataggio) Then
                Exit Function
            End If

            CE_Disegno_Cancellazione = True

        Catch Err As Exception

            Call GestException(Err)
        End Try

    End Function

    ''' <summary>
    ''' Shared precondition for drawing operations. The SDK must pass Test_BusinessFile, a row must
    ''' be given, and that row must carry no unsaved changes, so keys are built only from stored
    ''' values. The null and unsaved cases report a message through GestMessaggi; the SDK test adds
    ''' none here.
    ''' </summary>
    Public Overridable Function CE_Disegno_TestEventiBusinessFilePossibili(ByVal drCorrente As DataRow) As Boolean

        CE_Disegno_TestEventiBusinessFilePossibili = False

        Try
            'verifico inizializzazione sdk
            If Not Test_BusinessFile() Then
                Exit Function
            End If

            If drCorrente Is Nothing Then
                GestMessaggi("", True, "Prima di effettuare l'operazione occorre posizionarsi in una categoria")
                Exit Function
            End If

            ' Unchanged, Deleted and Detached rows all pass this state test; only the two
            ' pending-change states stop it.
            If drCorrente.RowState = DataRowState.Added Or
                   drCorrente.RowState = DataRowState.Modified Then
                GestMessaggi("", True, "Prima di effettuare l'operazione occorre salvare la categoria")
                Exit Function
            End If

            CE_Disegno_TestEventiBusinessFilePossibili = True

        Catch Err As Exception
            Call GestException(Err)
        End Try

    End Function


    ''' <summary>
    ''' Allocates a fresh ClsBusSalvataggio into the ByRef argument and has CLEHHCRAR fill its
    ''' ListaInfoSalvataggio from the current database name and the drawing's eight key values. When
    ''' that fails, the caller still holds the new and possibly partly filled object, so only the
    ''' Boolean result tells whether it can be used.
    ''' </summary>
    Public Overridable Function CE_Disegno_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio,
                                                                 ByVal codditt As String,
                                                                 ByVal codDisegno As String,
                                                                 ByVal partNumber As String,
                                                                 ByVal codCliente As Integer,
                                                                 ByVal codTipologia As Integer,
                                                                 ByVal codNumero As Integer,
                                                                 ByVal codRevisione As String,
                                                                 ByVal codCategoria As Integer) As Boolean

        CE_Disegno_CreaArrayValoriChiavi = False

        Try
            If Not Test_BusinessFile() Then
                Exit Function
            End If

            ' Allocation happens after the SDK test, so when Test_BusinessFile fails the caller's
            ' variable keeps its previous value, which is Nothing when called from
            ' CE_Disegno_Cancellazione.
            informazioniSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            ' oApp.Db.Nome supplies the database name, and the key list is handed over through the
            ' ListaInfoSalvataggio property of the object just created.
            If Not CLEHHCRAR.CE_Disegno_CreazioneChiaviSalvataggio(oApp.Db.Nome,
                                 codditt,
                                 codDisegno,
                                 partNumber,
                                 codCliente,
                                 codTipologia,
                                 codNumero,
                                 codRevisione,
                                 codCategoria,
                                 True,
                                 informazioniSalvataggio.ListaInfoSalvataggio) Then
                Exit Function
            End If

            CE_Disegno_CreaArrayValoriChiavi = True

        Catch Err As Exception

            Call GestException(Err)
        End Try

    End Function

    ''' <summary>
    ''' Builds the ClsBusSalvataggio entries for one document identified by anno, serie and numero.
    ''' It adds one entry for the header when bAggiungiTestata is set, plus one per matching row of
    ''' dttOggettiCorpo when bAggiungiCorpo is set. For example, bDocMag True with both add flags
    ''' set and three matching body rows gives four entries: one DOC_MAG and three DOC_MAG_RIGHE.
    ''' </summary>
    Public Overridable Function CE_Commesse_CreaArrayValoriChiavi(ByVal bDocMag As Boolean,
                                                                  ByVal bOrdini As Boolean,
                                                                  ByVal bCollaudi As Boolean,
                                                                  ByVal codditt As String,
                                                                  ByVal tipork As String,
                                                                  ByVal anno As Integer,
                                                                  ByVal serie As String,
                                                                  ByVal numero As Integer,
                                                                  ByVal dttOggettiCorpo As DataTable,
                                                                  ByVal bAggiungiTestata As Boolean,
                                                                  ByVal bAggiungiCorpo As Boolean,
                                                                  ByVal codCategoriaFiltro As List(Of Integer),
                                                                  ByRef informazioniSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio)) As Boolean

        ' The two working variables are reused for every entry, so each one is reset before each
        ' key build; otherwise keys from the previous entry would leak into the next.
        Dim listInfoSalvataggio As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio) = Nothing
        Dim infoSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        ' One empty table, never filled in this method, is passed to the DocMag header key builder
        ' in all three of its table slots.
        Dim dttOggettiAnalizzati As New DataTable

        CE_Commesse_CreaArrayValoriChiavi = False

        Try
            If Not Test_BusinessFile() Then Exit Function

            ' Without a calling form the function returns False with no message, and it does so
            ' before the output list has been replaced.
            If FormChiamante Is Nothing Then Exit Function

            ' A null filter becomes an empty list, so every entry gets a non-null
            ' lstCategorieRicerca. The same list instance is assigned to all entries, so a later
            ' change to it affects every one of them.
            If codCategoriaFiltro Is Nothing Then
                codCategoriaFiltro = New List(Of Integer)
            End If

            ' The output list is always replaced, so any list the caller passed in is discarded.
            ' When a later step fails, the caller keeps the partial list built up to that point.
            informazioniSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio)

            ' Only the first True flag counts: with bDocMag and bOrdini both True, only DOC_MAG
            ' entries are built.
            If bDocMag Then

                If bAggiungiTestata Then

                    infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
                    listInfoSalvataggio = Nothing

                    ' The header key list is read back from the last argument once the call
                    ' returns; the zero, Nothing, date and False arguments are fixed values for
                    ' this use.
                    If Not CLEHHCRAR.DocMag_CreazioneChiaviSalvataggio(oApp.Db.Nome,
                                                                       codditt,
                                                                       tipork,
                                                                       anno,
                                                                       serie,
                                                                       numero,
                                                                       0,
                                                                       Nothing,
                                                                       dttOggettiAnalizzati,
                                                                       dttOggettiAnalizzati,
                                                                       dttOggettiAnalizzati,
                                                                       0,
                                                                       #1/1/1900#,
                                                                       False,
                                                                       False,
                                                                       False, False, False, listInfoSalvataggio) Then
                        Exit Function
                    End If

                    ' The key list goes through MantieniSoloOggettoPrincipale before it is stored.
                    ' If that fails, entries already added stay in the output list but the
                    ' function returns False.
                    If Not MantieniSoloOggettoPrincipale(listInfoSalvataggio) Then Exit Function

                    ' The descriptive fields are filled after the keys. They tag the entry with
                    ' the current user, the database, codditt, object code DOC_MAG and the
                    ' document's tipork and serie.
                    infoSalvataggio.UtenteBUS = oApp.User.Nome
                    infoSalvataggio.AziendaBus = oApp.Db.Nome
                    infoSalvataggio.DittaBUS = codditt
                    infoSalvataggio.CodiceOggetto = "DOC_MAG"
                    infoSalvataggio.TipoOggetto = tipork
                    infoSalvataggio.Serie = serie
                    infoSalvataggio.Registro = "*"
                    infoSalvataggio.Provenienza = Lanveren.BusinessObject.Utilities.Utility.enumTipoProvenienza.Testata
                    infoSalvataggio.lstCategorieRicerca = codCategoriaFiltro
                    infoSalvataggio.ListaInfoSalvataggio = listInfoSalvataggio

                    informazioniSalvataggio.Add(infoSalvataggio)

                End If

                ' dttOggettiCorpo may hold body rows of several documents, so the filter keeps
                ' only the rows of this anno, serie and numero.
                If bAggiungiCorpo Then

                    ' For anno 5, serie A and numero 12 the filter reads anno=5 AND serie=
                    ' followed by CStrSQL's rendering of A, then AND numero=12. Only serie goes
                    ' through CStrSQL; the two numbers are concatenated as they are.
                    Dim dataRows() As DataRow = dttOggettiCorpo.Select("anno=" & anno & " AND " &
                                                                     "serie=" & CStrSQL(serie) & " AND " &
                                                                     "numero=" & numero)

                    For Each drCorrente As DataRow In dataRows

                        infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
                        listInfoSalvataggio = Nothing

                        ' The row's riga column, converted with NTSCInt, identifies the body row.
                        ' The remaining literal arguments are constants for this use.
                        If Not CLEHHCRAR.DocMagRiga_CreazioneChiaviSalvataggio(oApp.Db.Nome,
                                                                               codditt,
                                                                               tipork,
                                                                               anno,
                                                                               serie,
                                                                               numero,
                                                                               NTSCInt(drCorrente("riga")),
                                                                               0,
                                                                               Nothing,
                                                                               "",
                                                                               0,
                                                                               0,
                                                                               False,
                                                                               False,
                                                                               False, False, listInfoSalvataggio) Then
                            Exit Function
                        End If

                        If Not MantieniSoloOggettoPrincipale(listInfoSalvataggio) Then Exit Function

                        infoSalvataggio.UtenteBUS = oApp.User.Nome
                        infoSalvataggio.AziendaBus = oApp.Db.Nome
                        infoSalvataggio.DittaBUS = codditt
                        ' A row entry is told apart from the header entry only by CodiceOggetto
                        ' DOC_MAG_RIGHE; all the other descriptive fields match the header's.
                        infoSalvataggio.CodiceOggetto = "DOC_MAG_RIGHE"
                        infoSalvataggio.TipoOggetto = tipork
                        infoSalvataggio.Serie = serie
                        infoSalvataggio.Registro = "*"
                        infoSalvataggio.Provenienza = Lanveren.BusinessObject.Utilities.Utility.enumTipoProvenienza.Testata
                        infoSalvataggio.lstCategorieRicerca = codCategoriaFiltro
                        infoSalvataggio.ListaInfoSalvataggio = listInfoSalvataggio

                        informazioniSalvataggio.Add(infoSalvataggio)

                    Next

                End If

            ElseIf bOrdini Then

                ' The ORDINI branch mirrors the DOC_MAG branch step by step, using the Ordini key
                ' builders and the object codes ORDINI and ORDINI_RIGHE.
                If bAggiungiTestata Then

                    infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
                    listInfoSalvataggio = Nothing

                    If Not CLEHHCRAR.Ordini_CreazioneChiaviSalvataggio(oApp.Db.Nome,
                                                                       codditt,
                                                                       tipork,
                                                                       anno,
                                                                       serie,
                                                                       numero,
                                                                       0,
                                                                       Nothing,
                                                                       False, False, False, False, False, Nothing, Nothing, Nothing, listInfoSalvataggio) Then
                        Exit Function
                    End If

                    If Not MantieniSoloOggettoPrincipale(listInfoSalvataggio) Then Exit Function

                    infoSalvataggio.UtenteBUS = oApp.User.Nome
                    infoSalvataggio.AziendaBus = oApp.Db.Nome
                    infoSalvataggio.DittaBUS = codditt
                    infoSalvataggio.CodiceOggetto = "ORDINI"
                    infoSalvataggio.TipoOggetto = tipork
                    infoSalvataggio.Serie = serie
                    infoSalvataggio.Registro = "*"
                    infoSalvataggio.Provenienza = Lanveren.BusinessObject.Utilities.Utility.enumTipoProvenienza.Testata
                    infoSalvataggio.lstCategorieRicerca = codCategoriaFiltro
                    infoSalvataggio.ListaInfoSalvataggio = listInfoSalvataggio

                    informazioniSalvataggio.Add(infoSalvataggio)

                End If

                If bAggiungiCorpo Then

                    ' This uses the same anno, serie and numero filter as the DOC_MAG branch, so
                    ' the same body table layout is expected.
                    Dim dataRows() As DataRow = dttOggettiCorpo.Select("anno=" & anno & " AND " &
                                                                     "serie=" & CStrSQL(serie) & " AND " &
                                                                     "numero=" & numero)

                    For Each drCorrente As DataRow In dataRows

                        infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
                        listInfoSalvataggio = Nothing

                        If Not CLEHHCRAR.OrdiniRiga_CreazioneChiaviSalvataggio(oApp.Db.Nome,
                                                                               codditt,
                                                                               tipork,
                                                                               anno,
                                                                               serie,
                                                                               numero,
                                                                               NTSCInt(drCorrente("riga")),
                                                                               0,
                                                                               Nothing,
                                                                               "",
                                                                               0,
                                                                               0,
                                                                               False,
                                                                               False,
                                                                               False, False, listInfoSalvataggio) Then
                            Exit Function
                        End If

                        If Not MantieniSoloOggettoPrincipale(listInfoSalvataggio) Then Exit Function

                        infoSalvataggio.UtenteBUS = oApp.User.Nome
                        infoSalvataggio.AziendaBus = oApp.Db.Nome
                        infoSalvataggio.DittaBUS = codditt
                        infoSalvataggio.CodiceOggetto = "ORDINI_RIGHE"
                        infoSalvataggio.TipoOggetto = tipork
                        infoSalvataggio.Serie = serie
                        infoSalvataggio.Registro = "*"
                        infoSalvataggio.Provenienza = Lanveren.BusinessObject.Utilities.Utility.enumTipoProvenienza.Testata
                        infoSalvataggio.lstCategorieRicerca = codCategoriaFiltro
                        infoSalvataggio.ListaInfoSalvataggio = listInfoSalvataggio

                        informazioniSalvataggio.Add(infoSalvataggio)

                    Next

                End If

            ElseIf bCollaudi Then

                ' This branch ignores bAggiungiTestata, bAggiungiCorpo, tipork, serie and
                ' dttOggettiCorpo. It always adds exactly one entry, built from codditt, anno and
                ' numero.
                infoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
                listInfoSalvataggio = Nothing

                ' The key list is taken from infoSalvataggio after this call, not from a separate
                ' argument, and is then processed like the other branches.
                If Not Collaudi_CreaArrayValoriChiavi(codditt, anno, numero, True, infoSalvataggio) Then Exit Function

                listInfoSalvataggio = infoSalvataggio.ListaInfoSalvataggio

                If Not MantieniSoloOggettoPrincipale(listInfoSalvataggio) Then Exit Function

                infoSalvataggio.UtenteBUS = oApp.User.Nome
                infoSalvataggio.AziendaBus = oApp.Db.Nome
                infoSalvataggio.DittaBUS = codditt
                infoSalvataggio.CodiceOggetto = "COLLAUDO"
                ' For COLLAUDO, TipoOggetto is a single space and Serie is an asterisk, like
                ' Registro in every branch.
                infoSalvataggio.TipoOggetto = " "
                infoSalvataggio.Serie = "*"
                infoSalvataggio.Registro = "*"
                infoSalvataggio.Provenienza = Lanveren.BusinessObject.Utilities.Utility.enumTipoProvenienza.Testata
                infoSalvataggio.lstCategorieRicerca = codCategoriaFiltro
                infoSalvataggio.ListaInfoSalvataggio = listInfoSalvataggio

                informazioniSalvataggio.Add(infoSalvataggio)

            Else
                ' When no family flag is set, the unsupported type is reported and the function
                ' returns False with an empty output list.
                GestMessaggi("", False, "Tipologia oggetto per visualizzazione console commesse non gestito")
                Exit Function
            End If

            CE_Commesse_CreaArrayValoriChiavi = True

        Catch Err As Exception

            Call GestException(Err)
        End Try

    End Function

    ''' <summary>
    ''' Collects the key entries of every document in dttOggettiTestata, reading anno, serie and
    ''' numero from each row, and opens one SDK view over all of them. The flags, body table and
    ''' filter are forwarded unchanged for each row. For example, two header rows that produce two
    ''' and three entries lead to one VisualizzazioneDaSdk call with five entries.
    ''' </summary>
    Public Overridable Sub CE_Commesse_VisualizzazioneDocumenti(ByVal bDocMag As Boolean,
                                                                ByVal bOrdini As Boolean,
                                                                ByVal bCollaudi As Boolean,
                                                                ByVal codditt As String,
                                                                ByVal tipork As String,
                                                                ByVal dttOggettiTestata As DataTable,
                                                                ByVal dttOggettiCorpo As DataTable,
                                                                ByVal bAggiungiTestata As Boolean,
                                                                ByVal bAggiungiCorpo As Boolean,
                                                                ByVal codCategoriaFiltro As List(Of Integer))

        Dim infoSalvataggio As New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio)
        Dim infoSalvataggioOggettoCorrente As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio)

        Try
            If Not Me("CE_Commesse_VisualizzazioneDocumenti") Then
                Exit Sub
            End If

            For Each dr As DataRow In dttOggettiTestata.Rows

                ' A new list is allocated for each row, but CE_Commesse_CreaArrayValoriChiavi
                ' replaces it, so only the list it returns matters.
                infoSalvataggioOggettoCorrente = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio)

                ' The first document whose keys cannot be built ends the whole Sub, so nothing is
                ' displayed, not even for the rows already processed.
                If Not CE_Commesse_CreaArrayValoriChiavi(bDocMag,
                                                         bOrdini,
                                                         bCollaudi,
                                                         codditt,
                                                         tipork,
                                                         NTSCInt(dr("anno")),
                                                         NTSCStr(dr("serie")),
                                                         NTSCInt(dr("numero")),
                                                         dttOggettiCorpo,
                                                         bAggiungiTestata,
                                                         bAggiungiCorpo,
                                                         codCategoriaFiltro,
                                                         infoSalvataggioOggettoCorrente) Then Exit Sub

                infoSalvataggio.AddRange(infoSalvataggioOggettoCorrente)

            Next

            ' Called once, after the loop. With an empty dttOggettiTestata it receives an empty
            ' list.
            VisualizzazioneDaSdk(infoSalvataggio)

        Catch Err As Exception

            Call GestException(Err)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the SDK view for object VERSIONI_DB, using keys that VersioniDb_CreaArrayValoriChiavi
    ''' builds from the nine identifying values.
    ''' </summary>
    Public Overridable Sub CE_Commesse_VisualizzazioneDocumentiMaster(ByVal codditt As String,
                                                                       ByVal codiceDistintaBase As String,
                                                                       ByVal dataInizioValidita As Date,
                                                                       ByVal codLotto As Integer,
                                                                       ByVal codCommessa As Integer,
                                                                       ByVal codCliente As Integer,
                                                                       ByVal codPadre As String,
                                                                       ByVal versione As String,
                                                                       ByVal codCiclo As String,
                                                                       ByVal codCategoriaFiltro As List(Of Integer))

        Dim infoSalvataggio As New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

        Try

            If Not Me("CE_Commesse_VisualizzazioneDocumentiMaster") Then Exit Sub

            If Not VersioniDb_CreaArrayValoriChiavi(infoSalvataggio, codditt, codiceDistintaBase, dataInizioValidita, codLotto, codCommessa, codCliente, codPadre, versione, codCiclo) Then Exit Sub

            ' The category filter is applied only when it holds at least one value; a null or
            ' empty filter leaves lstCategorieRicerca as the key builder set it.
            If codCategoriaFiltro IsNot Nothing AndAlso codCategoriaFiltro.Count > 0 Then
                infoSalvataggio.lstCategorieRicerca = codCategoriaFiltro
            End If

            VisualizzazioneDaSdk("VERSIONI_DB", "", "*", "*", infoSalvataggio)

        Catch Err As Exception

            Call GestException(Err)
        End Try

    End Sub

    ''' <summary>
    ''' Archives the file at pathFileDaArchiviare under object CE_UTENSILI for the selected tool row
    ''' and returns the new document id through idDocumentoArchiviato. The steps run in order: gate,
    ''' row test, file existence check, key build from utct_id, then ArchiviazioneBatch with the
    ''' row's utct_cod_categoria_bf as the category.
    ''' </summary>
    Public Overridable Function CE_Utensili_Archiviazione(ByVal drCorrente As DataRow, ByVal pathFileDaArchiviare As String,
                                             ByRef idDocumentoArchiviato As Integer) As Boolean

        Dim infoSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        ' errore is passed to ArchiviazioneBatch and is shown, followed by a not-archived line,
        ' only when that call fails.
        Dim errore As String = ""

        CE_Utensili_Archiviazione = False

        Try

            'verifico se che bisogna fare
            If Not Me("CE_Utensili_Archiviazione") Or Not bVisualizzaTastoArchiviazione Then
                Exit Function
            End If

            If Not CE_Utensili_TestEventiBusinessFilePossibili(drCorrente) Then
                Exit Function
            End If

            ' File.Exists returns False for missing, null, empty or inaccessible paths, so all of
            ' these end here with a message naming the path, before any keys are built.
            If Not System.IO.File.Exists(pathFileDaArchiviare) Then
                GestMessaggi("", False, "File " & pathFileDaArchiviare & " non esistente/raggiungibile")
                Exit Function
            End If

            'Creo array informazioni salvataggio
            If Not CE_Utensili_CreaArrayValoriChiavi(infoSalvataggio, NTSCStr(drCorrente("utct_id"))) Then
                Exit Function
            End If

            ' idDocumentoArchiviato is passed to this call; on any earlier exit it keeps whatever
            ' value the caller supplied.
            If Not ArchiviazioneBatch(objSdk, "CE_UTENSILI", "", "*", "*", pathFileDaArchiviare, NTSCInt(drCorrente("utct_cod_categoria_bf")), True, infoSalvataggio, idDocumentoArchiviato, errore) Then
                GestMessaggi("", True, errore & vbCrLf & "Archiviazione NON effettuata" & vbCrLf)
                Exit Function
            End If

            CE_Utensili_Archiviazione = True

        Catch Err As Exception

            Call GestException(Err)
        End Try

    End Function

    ''' <summary>
    ''' Convenience overload that uses the row's own utct_id as the category identifier. A Nothing
    ''' row raises an exception when utct_id is read, and GestException handles it, leaving the
    ''' result False.
    ''' </summary>
    Public Overridable Function CE_Utensili_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow) As Boolean
        CE_Utensili_VisualizzazioneDaToolbar = False

        Try

            If Not CE_Utensili_VisualizzazioneDaToolbar(drCorrente, NTSCStr(drCorrente("utct_id"))) Then
                Exit Function
            End If

            CE_Utensili_VisualizzazioneDaToolbar = True

        Catch Err As Exception

            Call GestException(Err)
        End Try

    End Function

    ''' <summary>
    ''' Opens the CE_UTENSILI view for guidSezioneCategoria. The row test runs only when a row is
    ''' given, so a caller can pass Nothing to display a category by its identifier alone.
    ''' </summary>
    Public Overridable Function CE_Utensili_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow,
                                                             ByVal guidSezioneCategoria As String) As Boolean

        Dim infoSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        CE_Utensili_VisualizzazioneDaToolbar = False

        Try
            'verifico se che bisogna fare
            If Not Me("CE_Utensili_VisualizzazioneDaToolbar") Then
                Exit Function
            End If

            If drCorrente IsNot Nothing AndAlso Not CE_Utensili_TestEventiBusinessFilePossibili(drCorrente) Then
                Exit Function
            End If

            'Creo array informazioni salvataggio
            If Not CE_Utensili_CreaArrayValoriChiavi(infoSalvataggio, guidSezioneCategoria) Then
                Exit Function
            End If

            If Not VisualizzazioneDaSdk("CE_UTENSILI", "", "*", "*", infoSalvataggio) Then
                Exit Function
            End If

            CE_Utensili_VisualizzazioneDaToolbar = True

        Catch Err As Exception

            Call GestException(Err)
        End Try

    End Function


    ''' <summary>
    ''' Same sequence as CE_Disegno_Cancellazione but for tools. The key is utct_id read from the
    ''' Original version, so it still works when the row is already marked Deleted, and CancellaDati
    ''' runs on object CE_UTENSILI.
    ''' </summary>
    Public Overridable Function CE_Utensili_Cancellazione(ByVal drCorrente As DataRow) As Boolean

        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        CE_Utensili_Cancellazione = False

        Try

            'verifico se che bisogna fare
            If Not Me("CE_Utensili_Cancellazione") Or Not bVisualizzaTastoArchiviazione Then
                Exit Function
            End If

            If Not CE_Utensili_TestEventiBusinessFilePossibili(drCorrente) Then
                Exit Function
            End If

            'Creo array informazioni salvataggio
            If Not CE_Utensili_CreaArrayValoriChiavi(informazioniSalvataggio, NTSCStr(drCorrente("utct_id", DataRowVersion.Original))) Then
                Exit Function
            End If

            If Not CancellaDati("CE_UTENSILI", informazioniSalvataggio) Then
                Exit Function
            End If

            CE_Utensili_Cancellazione = True

        Catch Err As Exception

            Call GestException(Err)
        End Try

    End Function


    ''' <summary>
    ''' Applies to tool rows the same three checks, with the same messages, as
    ''' CE_Disegno_TestEventiBusinessFilePossibili.
    ''' </summary>
    Public Overridable Function CE_Utensili_TestEventiBusinessFilePossibili(ByVal drCorrente As DataRow) As Boolean

        CE_Utensili_TestEventiBusinessFilePossibili = False

        Try
            'verifico inizializzazione sdk
            If Not Test_BusinessFile() Then
                Exit Function
            End If

            If drCorrente Is Nothing Then
                GestMessaggi("", True, "Prima di effettuare l'operazione occorre posizionarsi in una categoria")
                Exit Function
            End If

            If drCorrente.RowState = DataRowState.Added Or
                   drCorrente.RowState = DataRowState.Modified Then
                GestMessaggi("", True, "Prima di effettuare l'operazione occorre salvare la categoria")
                Exit Function
            End If

            CE_Utensili_TestEventiBusinessFilePossibili = True

        Catch Err As Exception

            Call GestException(Err)
        End Try

    End Function

    ''' <summary>
    ''' Unlike the drawing key builder, the company code comes from the inherited strDittaCorrente
    ''' rather than from a parameter, and the only key input is the category identifier.
    ''' </summary>
    Public Overridable Function CE_Utensili_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio,
                                                          ByVal guidSezioneCategoriaUtensili As String) As Boolean

        CE_Utensili_CreaArrayValoriChiavi = False

        Try

            If Not Test_BusinessFile() Then
                Exit Function
            End If

            informazioniSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            If Not CLEHHCRAR.CE_Utensili_CreazioneChiaviSalvataggio(oApp.Db.Nome,
                                                            strDittaCorrente,
                                                            guidSezioneCategoriaUtensili,
                                                            informazioniSalvataggio.ListaInfoSalvataggio) Then
                Exit Function
            End If

            CE_Utensili_CreaArrayValoriChiavi = True

        Catch Err As Exception

            Call GestException(Err)
        End Try

    End Function

    ''' <summary>
    ''' Returns whether tipoOggetto appears in option TNET_VisMsgBusFileArchManualeDopoNuovo of
    ''' module nomeModuloBus, a list separated by semicolons. If Test_BusinessFile fails, it returns
    ''' True before the option is read. If IstanziaOggettoSdk or the gate fails, it returns False.
    ''' For example, option text A; b with tipoOggetto B matches on the second entry.
    ''' </summary>
    Public Overridable Function VisualizzaMsgArchManualeDopoNuovo(ByVal nomeModuloBus As String, ByVal tipoOggetto As String) As Boolean
        Dim ValoreOpzione() As String = Nothing
        Dim Ind As Integer = 0
        Dim boolFind As Boolean = False
        VisualizzaMsgArchManualeDopoNuovo = False

        Try
            If Not Test_BusinessFile() Then
                VisualizzaMsgArchManualeDopoNuovo = True
                Exit Function
            End If

            If Not IstanziaOggettoSdk() Then
                Exit Function
            End If

            If Not Me("VisualizzaMsgArchManualeDopoNuovo") Then
                Exit Function
            End If

            ' Split keeps empty entries, and each entry is trimmed only at comparison, so spaces
            ' around separators do not block a match; tipoOggetto itself is not trimmed.
            ValoreOpzione = Split(oCldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_VisMsgBusFileArchManualeDopoNuovo", " ", " ", ""), ";")
            For Ind = 0 To ValoreOpzione.Length - 1
                If ValoreOpzione(Ind).Trim().ToUpper() = tipoOggetto.ToUpper Then
                    boolFind = True
                    Exit For
                End If
            Next

            If Not boolFind Then Exit Function

            VisualizzaMsgArchManualeDopoNuovo = True

        Catch Err As Exception
            Call GestException(Err)
        End Try

    End Function
    ''' <summary>
    ''' Reads six per-module options into the ByRef flags. Each flag is True only when its option
    ''' equals S in any case, so s counts, while any other value, blank included, gives False.
    ''' Returns True only when all six have been read.
    ''' </summary>
    Public Overridable Function VisualizzazioneForzataDocAltriElementi(ByVal nomeModuloBus As String,
                                ByRef bViewDocClienti As Boolean,
                                ByRef bViewDocArticoli As Boolean,
                                ByRef bViewDocCommesse As Boolean,
                                ByRef bViewDocLeadSpecifico As Boolean,
                                ByRef bViewDocAllLeadsCliente As Boolean,
                                ByRef bViewDocCentri As Boolean) As Boolean
        ' Reused for each of the six reads; each value is consumed before the next read overwrites
        ' it.
        Dim valoreOpzione As String = " "

        Try

            ' All flags are cleared before anything else, so they are all False whenever the
            ' function ends early through the gate or an exception.
            bViewDocClienti = False
            bViewDocArticoli = False
            bViewDocCommesse = False
            bViewDocLeadSpecifico = False
            bViewDocCentri = False
            bViewDocAllLeadsCliente = False

            If Not Me("VisualizzazioneForzataDocAltriElementi") Then
                VisualizzazioneForzataDocAltriElementi = False
                Exit Function
            End If

            valoreOpzione = oCldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_ViewDocClienti", " ", " ", "")
            bViewDocClienti = valoreOpzione.ToUpper = "S"

            valoreOpzione = oCldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_ViewDocArticoli", " ", " ", "")
            bViewDocArticoli = valoreOpzione.ToUpper = "S"

            valoreOpzione = oCldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_ViewDocCommesse", " ", " ", "")
            bViewDocCommesse = valoreOpzione.ToUpper = "S"

            valoreOpzione = oCldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_ViewDocCentri", " ", " ", "")
            bViewDocCentri = valoreOpzione.ToUpper = "S"

            ' The option name differs from the flag here: TNET_ViewDocLeads drives
            ' bViewDocLeadSpecifico.
            valoreOpzione = oCldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_ViewDocLeads", " ", " ", "")
            bViewDocLeadSpecifico = valoreOpzione.ToUpper = "S"

            valoreOpzione = oCldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_ViewDocAllLeadsCliente", " ", " ", "")
            bViewDocAllLeadsCliente = valoreOpzione.ToUpper = "S"

            VisualizzazioneForzataDocAltriElementi = True

        Catch Err As Exception

            ' The return value is never assigned on this path, so it keeps the Boolean default of
            ' False.
            Call GestException(Err)
        End Try
    End Function

    ''' <summary>
    ''' Simplest overload: it passes no DataRow for mapping and forwards to the protected overload,
    ''' which in turn sets showBfModalDialog to False.
    ''' </summary>
    Public Overridable Function InserimentoDaSdk(ByVal oggetto As String,
                         ByVal tipoOggetto As String,
                         ByVal serie As String,
                         ByVal registro As String,
                         ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio) As Boolean
        InserimentoDaSdk = InserimentoDaSdk(oggetto, tipoOggetto, serie, registro, Nothing, informazioniSalvataggio)
    End Function

    Protected Function InserimentoDaSdk(ByVal oggetto As String,
                         ByVal tipoOggetto As String,
                         ByVal serie As String,
                         ByVal registro As String,
                         ByVal dataRowPerMappatura As DataRow,
                         ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio) As Boolean
        InserimentoDaSdk = InserimentoDaSdk(oggetto, tipoOggetto, serie, registro, dataRowPerMappatura, False, informazioniSalvataggio)
    End Function


    ''' <summary>
    ''' Inserts a document through EseguiInserimentoDaSdk. It passes the SDK instance, user,
    ''' database, Entity.strDittaCorrente, the object coordinates, the optional mapping row, the key
    ''' holder and the owner window handle. Any error text from that call is shown through
    ''' GestMessaggi, and the result is False.
    ''' </summary>
    Public Overridable Function InserimentoDaSdk(ByVal oggetto As String,
                                      ByVal tipoOggetto As String,
                                      ByVal serie As String,
                                      ByVal registro As String,
                                      ByVal dataRowPerMappatura As DataRow,
                                      ByVal showBfModalDialog As Boolean,
                                      ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio) As Boolean
        Dim errore As String = ""
        Dim formOwnerHandle As Integer

        InserimentoDaSdk = False

        Try
            If Not Me("InserimentoDaSdk") Then
                Exit Function
            End If

            ' With no calling form the owner handle is 0, which is what Nothing means for Integer;
            ' otherwise the form's window handle is converted to Integer for the SDK call.
            If Me.FormChiamante Is Nothing Then
                formOwnerHandle = Nothing
            Else
                formOwnerHandle = CInt(Me.FormChiamante.Handle)
            End If

            If Not EseguiInserimentoDaSdk(objSdk, oApp.User.Nome, oApp.Db.Nome, Entity.strDittaCorrente, oggetto, tipoOggetto, serie, registro, dataRowPerMappatura, informazioniSalvataggio, formOwnerHandle, showBfModalDialog, errore) Then
                GestMessaggi("", True, errore)
                Exit Function
            End If

            InserimentoDaSdk = True

        Catch Err As Exception
            Call GestException(Err)
        End Try

    End Function

End Class

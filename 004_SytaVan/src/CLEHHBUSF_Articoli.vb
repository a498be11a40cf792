' Connects the article and order screens of the business entity to a document archiving layer.
' Each routine first checks a per-operation gate through the default member Me(name), and
' sometimes also bVisualizzaTastoArchiviazione or
' IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive. It then fills a ClsBusSalvataggio
' whose ListaInfoSalvataggio gets key values from CLEHHCRAR, and hands it to base operations such
' as InserimentoDaSdk, VisualizzazioneDaSdk, CancellaDati, GetFileRicercaDaSdk or the
' FascicolazioneAutomaticaPossibile/EseguiFascicolazioneAutomatica pair. Article routines key on
' company and article code in area "ANAGRAFE_MAG" with wildcard type and series. Order routines
' take type and series from row 0 of the TESTA table in the entity's dsShared, and row routines
' work on one selected row. The routines with a body of their own catch exceptions into
' GestException, so the Boolean functions then return their default False.
Imports MicrosoftVisualBasic = Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports SytaVan.CLN__STD
Imports SytaVan.CLA__DBAS
Imports System
Imports SytaVan.CLN__STD.TL_Apici
Imports SytaVan.COM__PROG
Imports System.Collections.Generic

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ' --> Necessita che il Tag <Business>SI/NO</Busienss> sia presente 
    '     nella voce del menu della CFG__MENU

    ''' -------------------------------------------------------------
    '''"Type A"
    Public Overridable Sub Articoli_ArchiviazioneDaToolbar(ByVal codditt As String, ByVal codArt As String, ByVal bTestEventiBusinessFilePossibili As Boolean)
        ' Order matters: the gate and the saved-article test run before any keys are built, so
        ' nothing is archived for a disabled operation or an unsaved article.
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try

            ' Or, not OrElse, so both operands are evaluated; the routine leaves when either the
            ' operation is not handled or the toolbar button is not requested.
            If Not Me("Articoli_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then

                'Nothing da fare se l'operazione non è gestita lato SAdE oppure lato gestionale non viene richiesto di visualizzare la 
                'funzionalità in toolbar
                Exit Sub

            End If

            If Not Articoli_TestEventiBusinessFilePossibili() Then Exit Sub

            If Not Articoli_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArt) Then Exit Sub

            ' The "*" arguments mean any document series, as the GetFile routines below note; the
            ' document type is passed empty for the article area.
            InserimentoDaSdk("ANAGRAFE_MAG", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception

            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Forwards to the three-argument overload with the flag set to True.
    ''' </summary>
    Public Overridable Sub Articoli_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal codArt As String)

        Call Articoli_VisualizzazioneDaToolbar(codditt, codArt, True)

    End Sub

    Public Overridable Sub Articoli_VisualizzazioneDaToolbar(ByVal codditt As String, ByVal codArt As String, ByVal bTestEventiBusinessFilePossibili As Boolean)
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try

            If Not Me("Articoli_VisualizzazioneDaToolbar") Then Exit Sub

            If Not Articoli_TestEventiBusinessFilePossibili() Then Exit Sub

            If Not Articoli_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArt) Then Exit Sub

            'Modifiche per visualizzazione dalla toolbar
            informazioniSalvataggio.DLL_Business = "BNMGARTI"

            ' DLL_Business is set only after the keys are built, because
            ' Articoli_CreaArrayValoriChiavi assigns a new ClsBusSalvataggio to the ByRef
            ' argument; a value set before that call would be lost.
            VisualizzazioneDaSdk("ANAGRAFE_MAG", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception

            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Printing runs in three stages, each able to abort: ocldHhBusF reads the data string for the
    ''' article in the entity's current company (strDittaCorrente, not a parameter),
    ''' IntegraStringaBarcode may extend that string, and objSdk builds the barcode string itself.
    ''' Only the last stage shows its failure text here, through strMsg; the first two just exit.
    ''' </summary>
    Public Overridable Sub Articoli_StampaBarcodeDaToolbar(ByVal codArt As String)
        Dim strStringaBarcode As String = ""
        Dim strDatiBarcodeString As String = ""
        Dim objEnt As CLEMGARTI = Nothing
        Dim strMsg As String = ""


        Try


            If Not Me("Articoli_StampaBarcodeDaToolbar") Then Exit Sub

            ' If Entity is not a CLEMGARTI the cast throws, and the catch block hands that to
            ' GestException.
            objEnt = CType(Entity, CLEMGARTI)

            If Not Articoli_TestEventiBusinessFilePossibili() Then Exit Sub

            'Leggo i dati che verranno stampati
            If Not ocldHhBusF.Articoli_GetInfoPerBarcode(objEnt.strDittaCorrente, codArt, strDatiBarcodeString) Then Exit Sub

            'Integro i dati che verranno stampati
            If Not IntegraStringaBarcode(objEnt, strDatiBarcodeString) Then Exit Sub


            'Imposto la stringa da stampare
            If Not objSdk.CosruisciStringaPerBarcode_Articoli(codArt, strStringaBarcode, strMsg) Then

                GestMessaggi("", True, strMsg)

                Exit Sub

            End If

            ' Both the built barcode string and the integrated data string are handed to the
            ' printer.
            Call StampaBarcode(False, strStringaBarcode, "", strDatiBarcodeString)


        Catch ex As Exception

            GestException(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Removes the archived data of one article. It skips Articoli_TestEventiBusinessFilePossibili,
    ''' so there is no bNew check; only the Test_BusinessFile check inside
    ''' Articoli_CreaArrayValoriChiavi applies.
    ''' </summary>
    Public Overridable Sub Articoli_Cancellazione(ByVal codditt As String, ByVal codArticolo As String)
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try

            If Not Me("Articoli_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then

                'Nothing da fare se l'operazione non è gestita lato SAdE oppure la funzionalità non è abilitata esclusivamente per le operazioni NON INTERATTIVE (1) o per tutte le storage (3).
                Exit Sub

            End If

            If Not Articoli_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArticolo) Then Exit Sub

            CancellaDati("ANAGRAFE_MAG", informazioniSalvataggio)

        Catch ex As Exception

            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Shared precondition for the article toolbar and save routines. Test_BusinessFile must pass,
    ''' and a new article (bNew) is refused with a message asking to save it first.
    ''' </summary>
    Public Overridable Function Articoli_TestEventiBusinessFilePossibili() As Boolean

        Try

            If Not Test_BusinessFile() Then Return False

            If CType(Entity, CLEMGARTI).bNew Then

                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare l'articolo")
                Return False

            End If

            Return True

        Catch ex As Exception

            ' After GestException the function ends without a Return, so callers receive the
            ' default False and stop.
            GestException(ex)

        End Try
    End Function

    ''' <summary>
    ''' Crea il set chiavi che identificano gli articoli
    ''' </summary>
    ''' <param name="informazioniSalvataggio">Informazioni di salvataggio </param>
    ''' <returns>True esito positivo false esito negativo</returns>
    ''' <remarks></remarks>
    Public Overridable Function Articoli_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio, ByVal codditt As String, ByVal codArticolo As String) As Boolean

        ' If Test_BusinessFile fails, the ByRef argument is left as passed; every caller here
        ' passes Nothing and checks the result before using it.
        Try

            If Not Test_BusinessFile() Then Return False

            ' A fresh instance replaces whatever the caller passed, so any settings on it must be
            ' applied after this function returns.
            informazioniSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            ' Keys are built from the database name plus the company and article codes and written
            ' straight into ListaInfoSalvataggio.
            If Not CLEHHCRAR.Articoli_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, codArticolo, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True

        Catch ex As Exception

            GestException(ex)

        End Try
    End Function
    ''' <summary>
    ''' Searches archived files of one article by category and ListaFiltri, returning paths in
    ''' ListaFile and error text in strErrore. It differs from Articoli_GetFileCartella only in
    ''' passing True with a zip path where that one passes False with a folder path.
    ''' </summary>
    Public Overridable Sub Articoli_GetFile(ByVal codditt As String, ByVal codArt As String, ByVal CodCategoria As Integer, ByVal ListaFiltri As Dictionary(Of Integer, String), ByVal PathZip As String, ByVal bTutti As Boolean, ByVal bPrimo As Boolean, ByRef ListaFile As List(Of String), ByRef strErrore As String)
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try

            If Not Me("Articoli_GetFile") Then

                'Nothing da fare se l'operazione non è gestita lato SAdE 
                Exit Sub

            End If

            If Not Articoli_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArt) Then Exit Sub

            'usando un Qualsiasi Serie Documento, allora specifichiamo = a *
            GetFileRicercaDaSdk("ANAGRAFE_MAG", "", "*", "*", informazioniSalvataggio, CodCategoria, ListaFiltri, PathZip, True, bTutti, bPrimo, ListaFile, strErrore)

        Catch ex As Exception

            GestException(ex)

        End Try
    End Sub
    ''' <summary>
    ''' Folder variant of Articoli_GetFile: PathFile is forwarded together with False.
    ''' </summary>
    Public Overridable Sub Articoli_GetFileCartella(ByVal codditt As String, ByVal codArt As String, ByVal CodCategoria As Integer, ByVal ListaFiltri As Dictionary(Of Integer, String), ByVal PathFile As String, ByVal bTutti As Boolean, ByVal bPrimo As Boolean, ByRef ListaFile As List(Of String), ByRef strErrore As String)
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try

            If Not Me("Articoli_GetFileCartella") Then

                'Nothing da fare se l'operazione non è gestita lato SAdE 
                Exit Sub

            End If

            If Not Articoli_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codArt) Then Exit Sub

            'usando un Qualsiasi Serie Documento, allora specifichiamo = a *
            GetFileRicercaDaSdk("ANAGRAFE_MAG", "", "*", "*", informazioniSalvataggio, CodCategoria, ListaFiltri, PathFile, False, bTutti, bPrimo, ListaFile, strErrore)

        Catch ex As Exception

            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Non-interactive save: runs automatic filing with bTemporaneo False and without the message
    ''' for filing that is not allowed.
    ''' </summary>
    Public Overridable Sub Articoli_Salvataggio(ByVal codditt As String, ByVal codArt As String)
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try

            If Not Me("Articoli_Salvataggio") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then

                'Nothing da fare se l'operazione non è gestita lato SAdE oppure la funzionalità non è abilitata esclusivamente per le operazioni NON INTERATTIVE (1) o per tutte le storage (3).
                Exit Sub

            End If

            If Not Articoli_TestEventiBusinessFilePossibili() Then Exit Sub

            Call Articoli_FascicolazioneAutomatica(codditt, codArt, False, informazioniSalvataggio, False)


        Catch ex As Exception

            GestException(ex)

        End Try
    End Sub

    Public Overridable Sub Articoli_VisualizzaFascicoloAutomaticoDaToolbar(ByVal codditt As String, ByVal codArt As String)

        ' Forwards to the three-argument overload with the flag set to True.
        Call Articoli_VisualizzaFascicoloAutomaticoDaToolbar(codditt, codArt, True)


    End Sub

    Public Overridable Sub Articoli_VisualizzaFascicoloAutomaticoDaToolbar(ByVal codditt As String, ByVal codArt As String, ByVal bTestEventiBusinessFilePossibili As Boolean)
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try

            If Not Me("Articoli_VisualizzaFascicoloAutomaticoDaToolbar") Or Not bVisualizzaTastoArchiviazione Then

                Exit Sub

            End If

            If Not Articoli_TestEventiBusinessFilePossibili() Then Exit Sub

            ' Here the "filing not allowed" message is requested (True), while
            ' Articoli_Salvataggio passes False, so only the toolbar path tells the user why
            ' nothing is shown.
            If Not Articoli_FascicolazioneAutomatica(codditt, codArt, False, informazioniSalvataggio, True) Then Exit Sub

            VisualizzaFascicoloAutomatico("ANAGRAFE_MAG", informazioniSalvataggio)

        Catch ex As Exception

            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Three steps, each able to stop the chain: build the keys, ask
    ''' FascicolazioneAutomaticaPossibile whether area ANAGRAFE_MAG allows automatic filing with
    ''' empty type, series and third qualifier, then run EseguiFascicolazioneAutomatica with
    ''' bTemporaneo. The filled object returns ByRef so VisualizzaFascicoloAutomatico can use it.
    ''' </summary>
    Public Overridable Function Articoli_FascicolazioneAutomatica(ByVal codditt As String _
                                                                  , ByVal codArt As String _
                                                                  , ByVal bTemporaneo As Boolean _
                                                                  , ByRef informazioniFascicolazione As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio _
                                                                  , ByVal bVisMsgFascicolazioneNonAmmessa As Boolean _
                                                                  ) As Boolean

        Try

            If Not Articoli_CreaArrayValoriChiavi(informazioniFascicolazione, codditt, codArt) Then Return False

            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "ANAGRAFE_MAG", "", "", "", bVisMsgFascicolazioneNonAmmessa) Then Return False

            If Not EseguiFascicolazioneAutomatica("ANAGRAFE_MAG", "", bTemporaneo, informazioniFascicolazione) Then Return False

            Return True


        Catch ex As Exception

            GestException(ex)

        End Try
    End Function

    ''' -------------------------------------------------------------
    '''"Type A" - Documenti
    Public Overridable Sub Ordini_ArchiviazioneDaToolbar()
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim objEnt As CLEORGSOR = Nothing

        Try
            ' The cast runs before the gate, so an Entity of another type raises an exception even
            ' when the operation is disabled.
            objEnt = CType(Entity, CLEORGSOR)

            If Not Me("Ordini_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then

                'Nothing da fare se l'operazione non è gestita lato SAdE oppure lato gestionale non viene richiesto di visualizzare la 
                'funzionalità in toolbar
                Exit Sub

            End If

            ' False selects the header-level test; the row routine passes True.
            If Not Ordini_TestEventiBusinessFilePossibili(False) Then Exit Sub

            ' OrElse short-circuits, so Tables is read only when dsShared exists and TESTA only
            ' when there are tables; this makes sure header row 0 exists before it is read below.
            If objEnt.dsShared Is Nothing OrElse objEnt.dsShared.Tables.Count = 0 OrElse objEnt.dsShared.Tables("TESTA").Rows.Count = 0 Then Exit Sub

            ' False here against True in Ordini_VisualizzazioneDaToolbar; both pass the header
            ' table and the CORPO line table.
            If Not Ordini_CreaArrayValoriChiavi(False, objEnt.dsShared.Tables("TESTA"), objEnt.dsShared.Tables("CORPO"), informazioniSalvataggio) Then Exit Sub

            ' Type and series come from the header row: for example, a header with et_tipork "R"
            ' and et_serie "B" is archived as ("ORDINI", "R", "B", "*").
            InserimentoDaSdk("ORDINI", NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", informazioniSalvataggio)

        Catch ex As Exception

            GestException(ex)

        End Try
    End Sub

    Public Overridable Sub OrdiniRighe_ArchiviazioneDaToolbar(ByVal drRigaSelezionata As DataRow)
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim objEnt As CLEORGSOR = Nothing
        Dim dtRiga As DataTable = Nothing

        Try

            objEnt = CType(Entity, CLEORGSOR)

            If Not Me("OrdiniRighe_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then

                'Nothing da fare se l'operazione non è gestita lato SAdE oppure lato gestionale non viene richiesto di visualizzare la 
                'funzionalità in toolbar
                Exit Sub

            End If

            If Not Ordini_TestEventiBusinessFilePossibili(True) Then Exit Sub

            ' Builds a one-row DataTable from the selected row, passing the prefixes "ec_" and
            ' "mo_". The row key builders read it through Rows(0) and mo_ column names.
            If Not GetDatatablePerMappature(drRigaSelezionata, dtRiga, "ec_", "mo_", enumProvenienzaGetDtMappature.ORDINI) Then Exit Sub

            ' The entity's bNew state is passed to the key builder rather than tested here.
            If Not OrdiniRighe_CreaArrayValoriChiavi(False, False, objEnt.bNew, dtRiga, informazioniSalvataggio) Then Exit Sub

            ' Uses the InserimentoDaSdk overload that also takes the mapped row; type and series
            ' still come from the order header, not from the row.
            InserimentoDaSdk("ORDINI_RIGHE", NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", dtRiga.Rows(0), informazioniSalvataggio)

        Catch ex As Exception

            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Builds filing keys for the whole order from header row 0: company, document type, year (as
    ''' an integer), series and the number from DocMag_Ordini_Testa_GetCampoNumero, plus the CORPO
    ''' lines table.
    ''' </summary>
    Public Overridable Function Ordini_CreaArrayValoriChiaviFascicolazione(ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio) As Boolean
        Dim objEnt As CLEORGSOR = Nothing

        Try

            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            objEnt = CType(Entity, CLEORGSOR)

            ' Returns False without a message when no header is loaded, so callers stop silently.
            If objEnt.dsShared Is Nothing OrElse objEnt.dsShared.Tables.Count = 0 OrElse objEnt.dsShared.Tables("TESTA").Rows.Count = 0 Then Return False

            If Not CLEHHCRAR.Ordini_CreazioneChiaviFascicolazione(oApp.Db.Nome, NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("codditt")), NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCInt(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_anno")), NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), DocMag_Ordini_Testa_GetCampoNumero(objEnt.dsShared.Tables("TESTA").Rows(0)), objEnt.dsShared.Tables("CORPO"), informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True

        Catch ex As Exception

            GestException(ex)

        End Try
    End Function

    Public Overridable Sub Ordini_VisualizzaFascicoloAutomaticoDaToolbar()
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try

            If Not Me("Ordini_VisualizzaFascicoloAutomaticoDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub

            If Not Ordini_TestEventiBusinessFilePossibili(False) Then Exit Sub

            ' An unsaved order is refused here with a message before any filing is attempted.
            If CType(Entity, CLEORGSOR).bNew Then

                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare")
                Exit Sub

            End If

            If Not Ordini_FascicolazioneAutomatica(informazioniSalvataggio, True) Then Exit Sub

            VisualizzaFascicoloAutomatico("ORDINI", informazioniSalvataggio)

        Catch ex As Exception

            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Filing chain for the whole order: keys from the header, a permission check for area ORDINI
    ''' with header type, series and "*", then execution. It passes True and False where the row
    ''' variant passes True and bTemporaneo.
    ''' </summary>
    Public Overridable Function Ordini_FascicolazioneAutomatica(ByRef informazioniFascicolazione As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio _
                                                                       , ByVal bVisMsgFascicolazioneNonAmmessa As Boolean _
                                                                       ) As Boolean
        Dim objEnt As CLEORGSOR = Nothing

        Try

            objEnt = CType(Entity, CLEORGSOR)

            ' Ordini_CreaArrayValoriChiaviFascicolazione assigns its own new instance through the
            ' ByRef parameter, so the object created here is replaced before use.
            informazioniFascicolazione = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            If Not Ordini_CreaArrayValoriChiaviFascicolazione(informazioniFascicolazione) Then Return False

            ' Header row 0 is certain to exist here, because the key builder returned True only
            ' after checking that TESTA has rows.
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "ORDINI", NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", bVisMsgFascicolazioneNonAmmessa) Then Return False

            If Not EseguiFascicolazioneAutomatica("ORDINI", NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", True, False, informazioniFascicolazione) Then Return False

            Return True


        Catch ex As Exception

            GestException(ex)

        End Try
    End Function

    Public Overridable Sub Ordini_VisualizzazioneDaToolbar()
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim objEnt As CLEORGSOR = Nothing

        Try
            objEnt = CType(Entity, CLEORGSOR)

            If Not Me("Ordini_VisualizzazioneDaToolbar") Then Exit Sub

            If Not Ordini_TestEventiBusinessFilePossibili(False) Then Exit Sub


            ' Same guard as in Ordini_ArchiviazioneDaToolbar: the header fields read below need
            ' TESTA row 0.
            If objEnt.dsShared Is Nothing OrElse objEnt.dsShared.Tables.Count = 0 OrElse objEnt.dsShared.Tables("TESTA").Rows.Count = 0 Then Exit Sub

            ' True here against False in the archiving routine selects the viewing form of the
            ' keys.
            If Not Ordini_CreaArrayValoriChiavi(True, objEnt.dsShared.Tables("TESTA"), objEnt.dsShared.Tables("CORPO"), informazioniSalvataggio) Then Exit Sub

            VisualizzazioneDaSdk("ORDINI", NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", informazioniSalvataggio)

        Catch ex As Exception

            GestException(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Row-level keys: company, type, year, series, order number and line number are read from the
    ''' mo_ columns of dtRiga row 0, not from the header. The header test only confirms that a
    ''' document is loaded.
    ''' </summary>
    Public Overridable Function OrdiniRighe_CreaArrayValoriChiaviFascicolazione(ByVal dtRiga As DataTable, ByRef informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio) As Boolean
        Dim objEnt As CLEORGSOR = Nothing

        Try

            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            objEnt = CType(Entity, CLEORGSOR)

            If objEnt.dsShared Is Nothing OrElse objEnt.dsShared.Tables.Count = 0 OrElse objEnt.dsShared.Tables("TESTA").Rows.Count = 0 Then Return False

            If Not CLEHHCRAR.OrdiniRiga_CreazioneChiaviFascicolazione(oApp.Db.Nome, NTSCStr(dtRiga.Rows(0).Item("codditt")), NTSCStr(dtRiga.Rows(0).Item("mo_tipork")), NTSCInt(dtRiga.Rows(0).Item("mo_anno")), NTSCStr(dtRiga.Rows(0).Item("mo_serie")), NTSCInt(dtRiga.Rows(0).Item("mo_numord")), NTSCInt(dtRiga.Rows(0).Item("mo_riga")), informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True

        Catch ex As Exception

            GestException(ex)

        End Try
    End Function
    ''' <summary>
    ''' Row variant of the filing chain: maps the selected row into a one-row table, builds row
    ''' keys, then checks and runs filing for area ORDINI_RIGHE, forwarding bTemporaneo.
    ''' </summary>
    Public Overridable Function OrdiniRighe_FascicolazioneAutomatica(ByVal drRigaSelezionata As DataRow _
                                                                        , ByVal bTemporaneo As Boolean _
                                                                        , ByRef informazioniFascicolazione As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio _
                                                                        , ByVal bVisMsgFascicolazioneNonAmmessa As Boolean _
                                                                        ) As Boolean
        Try
            Dim objEnt As CLEORGSOR = Nothing

            objEnt = CType(Entity, CLEORGSOR)

            informazioniFascicolazione = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            Dim DtRiga As DataTable = Nothing
            ' If mapping fails, the function returns False before any keys exist, so
            ' informazioniFascicolazione stays the empty instance created above.
            If Not GetDatatablePerMappature(drRigaSelezionata, DtRiga, "ec_", "mo_", enumProvenienzaGetDtMappature.ORDINI) Then Return False

            If Not OrdiniRighe_CreaArrayValoriChiaviFascicolazione(DtRiga, informazioniFascicolazione) Then Return False

            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "ORDINI_RIGHE", NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", bVisMsgFascicolazioneNonAmmessa) Then Return False

            ' Type and series still come from the header, so every row of one order is checked and
            ' filed under the same type and series.
            If Not EseguiFascicolazioneAutomatica("ORDINI_RIGHE", NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objEnt.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", True, bTemporaneo, informazioniFascicolazione) Then Return False

            Return True

        Catch ex As Exception

            GestException(ex)

        End Try
    End Function


End Class

' Links the order document and its rows to archived business-file data. It builds key/value lists
' that tie an order to the offer it came from, refreshes the automatic dossier for the header and
' for each row, and drives the toolbar actions (show dossier, view through the SDK, print header
' or row barcodes). It also deletes or restores archived data when the document is deleted or
' restored. Every method reads the current document from Me.Entity as CLEORGSOR, whose dsShared
' "TESTA" table supplies the header keys from row 0. Each public method first indexes Me with its
' own name and stops if that yields False; archiving methods also require
' IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive. Exceptions go to GestException, and
' the method then returns False or simply exits.
Imports Lanveren.BusinessObject.Utilities
Imports BN.CLN__STD
Imports BN

Imports BNNuovoSdk
Imports Lanveren.BusinessFile.Framework
Imports Lanveren.BusinessFile.Framework.ClsCostantiGeneraliBF
Imports Lanveren.BusinessFile.GestoreBF.Enumeratori
Imports Lanveren.BusinessFile.GestoreBF.Oggetti
Imports SytaVanCOM
Imports Lanveren.BusinessObject.Utilities.Utility

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ''' <summary>
    ''' Crea il vettore dei valori chiave per la tabella delle righe di ordini, per poterli utilizzare nella cancellazione dei dati riferiti ad essa.
    ''' </summary>
    ''' <param name="listaInformazioniSalvataggio">Vettore da allocare e riempire con i valori delle chiavi primarie.</param>
    ''' <returns>True se riesce, False altrimenti.</returns>
    ''' <remarks></remarks>
    Public Overridable Function OrdiniRighe_CreaArrayValoriChiavi_PerAssociazioneTardiva_RigheOfferte(ByRef listaInformazioniSalvataggio As Generic.List(Of ClsInfoSalvataggio), _
                                                                                                      codditt As String, _
                                                                                                      drOrdine As DataRow) As Boolean
        ' A single variable is reused, but a new ClsInfoSalvataggio is created before each entry,
        ' so no two list entries share fields or dictionaries.
        Dim InfoSalvataggio As ClsInfoSalvataggio = Nothing


        Try

            ' Returning here happens before the ByRef list is allocated, so the caller's list
            ' keeps whatever it held before the call.
            If Me.Test_BusinessFile = False Then
                Return False
            End If

            '
            ' Allocazione
            '
            listaInformazioniSalvataggio = New Generic.List(Of ClsInfoSalvataggio)

            '-------------------------------------------------------------------------
            ' Prima assegno l'info relativa alla testa ORDINI perchè lo univoca funziona sulla testa ORDINI
            '-------------------------------------------------------------------------
            InfoSalvataggio = New ClsInfoSalvataggio
            ' The offer-row entry is the only one marked bPrincipale and is always added first.
            ' Its keys are read from the order row's mo_oq* columns (type, year, series, number,
            ' version, row), not from its own mo_* columns.
            InfoSalvataggio.bPrincipale = True
            InfoSalvataggio.TabellaGestionale = "movoff"

            InfoSalvataggio.ListCampiValore = New Generic.Dictionary(Of String, String)
            ' Every entry, in both key-building methods, starts with the same two pairs: the
            ' database name and the company code.
            InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.db.nome)
            InfoSalvataggio.ListCampiValore.Add("codditt", codditt)

            ' Only the type goes through NTSCStr. The other values are Objects added to a
            ' Dictionary(Of String, String) by implicit conversion, so a DBNull in any of them
            ' makes the conversion throw, which ends in the Catch and a False result.
            InfoSalvataggio.ListCampiValore.Add("mo_tipork", NTSCStr(drOrdine("mo_oqtipo")))
            InfoSalvataggio.ListCampiValore.Add("mo_anno", drOrdine("mo_oqanno"))
            InfoSalvataggio.ListCampiValore.Add("mo_serie", drOrdine("mo_oqserie"))
            InfoSalvataggio.ListCampiValore.Add("mo_numord", drOrdine("mo_oqnum"))
            InfoSalvataggio.ListCampiValore.Add("mo_vers", drOrdine("mo_oqvers"))
            InfoSalvataggio.ListCampiValore.Add("mo_riga", drOrdine("mo_oqriga"))
            listaInformazioniSalvataggio.Add(InfoSalvataggio)

            '-------------------------------------------------------------------------
            ' Prima assegno l'info relativa alla testa ORDINI perchè lo univoca funziona sulla testa ORDINI
            '-------------------------------------------------------------------------
            InfoSalvataggio = New ClsInfoSalvataggio
            ' The second entry describes the order row itself. It uses the same key names, but
            ' takes the values from the row's own mo_* columns and has no mo_vers pair.
            InfoSalvataggio.bPrincipale = False
            InfoSalvataggio.TabellaGestionale = "movord"

            InfoSalvataggio.ListCampiValore = New Generic.Dictionary(Of String, String)
            InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.db.nome)
            InfoSalvataggio.ListCampiValore.Add("codditt", codditt)

            InfoSalvataggio.ListCampiValore.Add("mo_tipork", NTSCStr(drOrdine("mo_tipork")))
            InfoSalvataggio.ListCampiValore.Add("mo_anno", drOrdine("mo_anno"))
            InfoSalvataggio.ListCampiValore.Add("mo_serie", drOrdine("mo_serie"))
            InfoSalvataggio.ListCampiValore.Add("mo_numord", drOrdine("mo_numord"))
            InfoSalvataggio.ListCampiValore.Add("mo_riga", drOrdine("mo_riga"))
            listaInformazioniSalvataggio.Add(InfoSalvataggio)


            ' The job entry is added only when mo_commeca converts to a nonzero integer. The
            ' Integer is stored as text, so 125 becomes "125".
            Dim intCommessa As Integer = NTSCInt(drOrdine("mo_commeca"))
            If intCommessa <> 0 Then
                InfoSalvataggio = New ClsInfoSalvataggio
                InfoSalvataggio.bPrincipale = False
                InfoSalvataggio.TabellaGestionale = "commess"

                InfoSalvataggio.ListCampiValore = New Generic.Dictionary(Of String, String)
                InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.db.nome)
                InfoSalvataggio.ListCampiValore.Add("codditt", codditt)

                InfoSalvataggio.ListCampiValore.Add("co_comme", intCommessa)
                listaInformazioniSalvataggio.Add(InfoSalvataggio)
            End If

            ' The tabcena entry follows the same rule as the job entry: it is skipped when
            ' mo_codcena converts to 0.
            Dim intCodcena As Integer = NTSCInt(drOrdine("mo_codcena"))
            If intCodcena <> 0 Then
                InfoSalvataggio = New ClsInfoSalvataggio
                InfoSalvataggio.bPrincipale = False
                InfoSalvataggio.TabellaGestionale = "tabcena"

                InfoSalvataggio.ListCampiValore = New Generic.Dictionary(Of String, String)
                InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.db.nome)
                InfoSalvataggio.ListCampiValore.Add("codditt", codditt)

                InfoSalvataggio.ListCampiValore.Add("tb_codcena", intCodcena)
                listaInformazioniSalvataggio.Add(InfoSalvataggio)
            End If

            ' The item entry is appended last and unconditionally. The finished list therefore
            ' holds at least three entries (movoff, movord, artico) and at most five.
            InfoSalvataggio = New ClsInfoSalvataggio
            InfoSalvataggio.bPrincipale = False
            InfoSalvataggio.ForzaRicerca = True       ' Nel caso di articolo, devo comunque effettuare la ricerca a prescindere dal tipo riga.
            InfoSalvataggio.TabellaGestionale = "artico"

            InfoSalvataggio.ListCampiValore = New Generic.Dictionary(Of String, String)
            InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.db.nome)
            InfoSalvataggio.ListCampiValore.Add("codditt", codditt)

            InfoSalvataggio.ListCampiValore.Add("ar_codart", NTSCStr(drOrdine("mo_codart")))
            listaInformazioniSalvataggio.Add(InfoSalvataggio)

            ' True is returned only after every entry is appended. An exception part-way leaves
            ' the list partly filled, and the method returns False.
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Crea il vettore dei valori chiave per la tabella delle righe di ordini, per poterli utilizzare nella cancellazione dei dati riferiti ad essa.
    ''' </summary>
    ''' <param name="listaInformazioniSalvataggio">Vettore da allocare e riempire con i valori delle chiavi primarie.</param>
    ''' <returns>True se riesce, False altrimenti.</returns>
    ''' <remarks></remarks>
    Public Overridable Function Ordini_CreaArrayValoriChiavi_PerAssociazioneTardiva_RigheOfferte(ByRef listaInformazioniSalvataggio As Generic.List(Of ClsInfoSalvataggio), _
                                                                                                 codditt As String, _
                                                                                                 drOrdine As DataRow) As Boolean
        ' This is the header-level counterpart of the row method. It always yields exactly two
        ' entries: the offer header first, marked principal, then the order header. No job,
        ' tabcena or item entries are added.
        Dim InfoSalvataggio As ClsInfoSalvataggio = Nothing


        Try

            If Me.Test_BusinessFile = False Then
                Return False
            End If

            '
            ' Allocazione
            '
            listaInformazioniSalvataggio = New Generic.List(Of ClsInfoSalvataggio)

            '-------------------------------------------------------------------------
            ' Prima assegno l'info relativa alla testa ORDINI perchè lo univoca funziona sulla testa ORDINI
            '-------------------------------------------------------------------------
            InfoSalvataggio = New ClsInfoSalvataggio
            InfoSalvataggio.bPrincipale = True
            InfoSalvataggio.TabellaGestionale = "testoff"

            InfoSalvataggio.ListCampiValore = New Generic.Dictionary(Of String, String)
            InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.db.nome)
            InfoSalvataggio.ListCampiValore.Add("codditt", codditt)

            ' The keys carry td_ names, but the values still come from the mo_ columns of
            ' drOrdine, so the caller must pass a row that has the order-row columns. The offer
            ' key includes the version, and no row number is used.
            InfoSalvataggio.ListCampiValore.Add("td_tipork", NTSCStr(drOrdine("mo_oqtipo")))
            InfoSalvataggio.ListCampiValore.Add("td_anno", drOrdine("mo_oqanno"))
            InfoSalvataggio.ListCampiValore.Add("td_serie", drOrdine("mo_oqserie"))
            InfoSalvataggio.ListCampiValore.Add("td_numord", drOrdine("mo_oqnum"))
            InfoSalvataggio.ListCampiValore.Add("td_vers", drOrdine("mo_oqvers"))
            listaInformazioniSalvataggio.Add(InfoSalvataggio)

            '-------------------------------------------------------------------------
            ' Prima assegno l'info relativa alla testa ORDINI perchè lo univoca funziona sulla testa ORDINI
            '-------------------------------------------------------------------------
            InfoSalvataggio = New ClsInfoSalvataggio
            InfoSalvataggio.bPrincipale = False
            InfoSalvataggio.TabellaGestionale = "testord"

            InfoSalvataggio.ListCampiValore = New Generic.Dictionary(Of String, String)
            InfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.db.nome)
            InfoSalvataggio.ListCampiValore.Add("codditt", codditt)

            ' The order header is keyed by the row's own type, year, series and number, without a
            ' version.
            InfoSalvataggio.ListCampiValore.Add("td_tipork", NTSCStr(drOrdine("mo_tipork")))
            InfoSalvataggio.ListCampiValore.Add("td_anno", drOrdine("mo_anno"))
            InfoSalvataggio.ListCampiValore.Add("td_serie", drOrdine("mo_serie"))
            InfoSalvataggio.ListCampiValore.Add("td_numord", drOrdine("mo_numord"))
            listaInformazioniSalvataggio.Add(InfoSalvataggio)


            Return True
        Catch ex As Exception
            GestException(ex)
        End Try

        Return False
    End Function


    ''' <summary>
    ''' Reloads every row of the current order from the database and runs automatic dossier filing
    ''' on each row in turn.
    ''' </summary>
    Public Overridable Function OrdiniRighe_AggiornamentoDatiFascicolo() As Boolean


        Dim objSalva As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Dim dtRigheOrdine As DataTable = Nothing
        Dim dtRigheOrdineSingle As DataTable = Nothing
        Dim rowRigaOrdini As DataRow

        Dim objOrdine As CLEORGSOR = Nothing

        Try

            ' The header row used below is always row 0 of the "TESTA" table, so the entity must
            ' already hold a loaded header.
            objOrdine = Me.Entity

            ' Determinazione del package
            If Me("OrdiniRighe_AggiornamentoDatiFascicolo") = False Or IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then
                Return False
            End If


            ' Rows are fetched by company, type, year and series from the header. The number comes
            ' from DocMag_Ordini_Testa_GetCampoNumero rather than from a fixed column.
            dtRigheOrdine = ocldHhBusF.Ordini_GetRighe(NTSCStr(objOrdine.dsShared.Tables("TESTA").Rows(0).Item("codditt")), _
                                                    NTSCStr(objOrdine.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                    NTSCInt(objOrdine.dsShared.Tables("TESTA").Rows(0).Item("et_anno")), _
                                                    NTSCStr(objOrdine.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), _
                                                    DocMag_Ordini_Testa_GetCampoNumero(objOrdine.dsShared.Tables("TESTA").Rows(0)))

            ' An order with no stored rows counts as success, because there is nothing to file.
            If dtRigheOrdine Is Nothing OrElse dtRigheOrdine.Rows.Count = 0 Then
                Return True
            End If

            If Not dtRigheOrdine Is Nothing Then

                dtRigheOrdineSingle = New DataTable
                dtRigheOrdineSingle = dtRigheOrdine.Clone
                For Each rowRigaOrdini In dtRigheOrdine.Rows

                    ' Each row gets a new ClsBusSalvataggio, so no save state carries over from
                    ' the previous row.
                    objSalva = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

                    dtRigheOrdineSingle.Clear()
                    dtRigheOrdineSingle.ImportRow(rowRigaOrdini)

                    ' The first row that fails stops the loop and returns False. Rows processed
                    ' before it keep whatever filing was already done.
                    If Not Me.OrdiniRighe_FascicolazioneAutomatica(rowRigaOrdini, False, objSalva, False) Then
                        Return False
                    End If


                Next

            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Header-level counterpart: it runs the header's automatic filing once, passing objSalva as
    ''' Nothing.
    ''' </summary>
    Public Overridable Function Ordini_AggiornamentoDatiFascicolo() As Boolean

        Dim objSalva As ClsBusSalvataggio = Nothing


        Dim objOrdine As CLEORGSOR = Nothing

        Try

            objOrdine = Me.Entity

            ' Determinazione del package
            If Me("Ordini_AggiornamentoDatiFascicolo") = False Or IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then
                Return False
            End If


            If Ordini_FascicolazioneAutomatica(objSalva, False) = False Then
                Return False
            End If


            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Toolbar action that files the selected row automatically and then opens the resulting
    ''' dossier.
    ''' </summary>
    Public Overridable Sub OrdiniRighe_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drRigaSelezionata As DataRow)

        Dim objSalva As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try


            ' The action is also hidden when bVisualizzaTastoArchiviazione is False, which is
            ' separate from the archiving-module check used by the non-interactive methods.
            If Me("OrdiniRighe_VisualizzaFascicoloAutomaticoDaToolbar") = False Or bVisualizzaTastoArchiviazione = False Then
                Exit Sub
            End If

            If Me.Ordini_TestEventiBusinessFilePossibili(True) = False Then
                Exit Sub
            End If

            ' A document not yet saved is refused with a message, and nothing is filed or shown.
            If CType(Me.Entity, CLEORGSOR).bNew Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare")
                Exit Sub
            End If

            ' The last argument is True here, whereas the bulk update passes False. The same
            ' objSalva variable is then handed to the viewer under "ORDINI_RIGHE".
            If Me.OrdiniRighe_FascicolazioneAutomatica(drRigaSelezionata, False, objSalva, True) = False Then
                Exit Sub
            End If

            Me.VisualizzaFascicoloAutomatico("ORDINI_RIGHE", objSalva)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar action that shows the selected row through the SDK viewer.
    ''' </summary>
    Public Overridable Sub OrdiniRighe_VisualizzazioneDaToolbar(ByVal drRigaSelezionata As DataRow)

        Dim objSalva As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Dim objOrdini As CLEORGSOR = Nothing


        Dim dtPerMappature As DataTable = Nothing

        Try

            objOrdini = Me.Entity

            If Me("OrdiniRighe_VisualizzazioneDaToolbar") = False Then
                Exit Sub
            End If

            If Me.Ordini_TestEventiBusinessFilePossibili(True) = False Then
                Exit Sub
            End If

            ' Builds a mapping table from the selected row, passing the ec_ and mo_ prefixes. Its
            ' first row is used below, so it must contain at least one row.
            If Me.GetDatatablePerMappature(drRigaSelezionata, dtPerMappature, "ec_", "mo_", enumProvenienzaGetDtMappature.ORDINI) = False Then
                Exit Sub
            End If

            ' Keys are built for the row only, and objOrdini.bNew is passed through. An unsaved
            ' order is not blocked here, unlike in the dossier action.
            If Me.OrdiniRighe_CreaArrayValoriChiavi(True, False, objOrdini.bNew, dtPerMappature, objSalva) = False Then
                Exit Sub
            End If

            ' The viewer is filtered by the header's type and series, with "*" as a wildcard
            ' argument, and receives the first mapping row together with the key set.
            Me.VisualizzazioneDaSdk("ORDINI_RIGHE", NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", dtPerMappature.Rows(0), objSalva)


        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints a barcode that identifies the whole order, labelled with a readable description.
    ''' </summary>
    Public Overridable Sub Ordini_StampaBarcodeDaToolbar()

        Dim objOrdini As CLEORGSOR = Nothing
        Dim newcodice As String = ""
        Dim arrayCodInterneSdk As Lanveren.BusinessObject.GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
        Dim risultato_scrittura As String = ""

        Dim descrDoc As String = ""
        Dim descrCodInterno As String = ""

        Try

            objOrdini = Me.Entity

            If Me("Ordini_StampaBarcodeDaToolbar") = False Then
                Exit Sub
            End If

            ' The internal codification is looked up for object "ORDINI" and the header type. Only
            ' the first match's extended description is used; with no match the description starts
            ' empty.
            If objSdk.TrovaCodInternaOggetto("ORDINI", NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), arrayCodInterneSdk) = False Then
                Exit Sub
            End If

            If arrayCodInterneSdk IsNot Nothing AndAlso arrayCodInterneSdk.Count > 0 Then
                descrCodInterno = arrayCodInterneSdk(0).DescrizioneEstesa
            End If

            ' For number 15 and series "A" the text becomes "<descr> num. 15/A del " followed by
            ' et_datdoc as dd/MM/yyyy. A blank or whitespace-only series drops the "/A" part.
            descrDoc = descrCodInterno & " num. " & NTSCInt(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")) & _
                       IIf(NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_serie")).Trim = "", "", "/" & NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_serie")).Trim).ToString & _
                       " del " & Format(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_datdoc"), "dd/MM/yyyy")

            ' If IntegraStringaBarcode returns False, nothing is printed.
            If Me.IntegraStringaBarcode(objOrdini, descrDoc) = False Then
                Exit Sub
            End If

            ' The barcode text is built from type, year, series and number into newcodice. On
            ' failure the message in risultato_scrittura is shown and printing is skipped.
            If objSdk.CosruisciStringaPerBarcode_Ordini(NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCInt(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_anno")), NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), NTSCInt(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")), newcodice, risultato_scrittura) = False Then
                GestMessaggi("", True, risultato_scrittura)
                Exit Sub
            End If
            StampaBarcode(False, newcodice, NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), descrDoc)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Row-level barcode: the same flow as the header version, but it uses the "ORDINI_RIGHE"
    ''' codification and adds the row number.
    ''' </summary>
    Public Overridable Sub Ordini_Righe_StampaBarcodeDaToolbar(drRigaSelezionata As DataRow)

        Dim objOrdini As CLEORGSOR = Nothing
        Dim newcodice As String = ""
        Dim arrayCodInterneSdk As Lanveren.BusinessObject.GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
        Dim risultato_scrittura As String = ""

        Dim descrDoc As String = ""
        Dim descrCodInterno As String = ""
        Dim dtRiga As DataTable = Nothing

        Try



            objOrdini = Me.Entity

            If Me("Ordini_Righe_StampaBarcodeDaToolbar") = False Then
                Exit Sub
            End If

            If objSdk.TrovaCodInternaOggetto("ORDINI_RIGHE", NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), arrayCodInterneSdk) = False Then
                Exit Sub
            End If

            ' The mapping table supplies the row number below, so it must hold at least one row;
            ' otherwise reading Rows(0) throws and ends in the Catch.
            If Me.GetDatatablePerMappature(drRigaSelezionata, dtRiga, "ec_", "mo_", enumProvenienzaGetDtMappature.ORDINI) = False Then
                Exit Sub
            End If

            If arrayCodInterneSdk IsNot Nothing AndAlso arrayCodInterneSdk.Count > 0 Then
                descrCodInterno = arrayCodInterneSdk(0).DescrizioneEstesa
            End If

            descrDoc = descrCodInterno & " num. " & NTSCInt(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")) & _
                       IIf(NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_serie")).Trim = "", "", "/" & NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_serie")).Trim).ToString & _
                       " del " & Format(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_datdoc"), "dd/MM/yyyy")
            ' For row 3 the description gains the suffix " riga 3", after the number, series and
            ' date.
            descrDoc = descrDoc & " riga " & NTSCInt(dtRiga.Rows(0).Item("mo_riga"))


            If Me.IntegraStringaBarcode(objOrdini, descrDoc) = False Then
                Exit Sub
            End If


            ' The row builder receives the same header keys plus mo_riga, so each row of one order
            ' gets its own barcode text.
            If objSdk.CosruisciStringaPerBarcode_RigheOrdini(NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCInt(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_anno")), NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), NTSCInt(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")), NTSCInt(dtRiga.Rows(0).Item("mo_riga")), newcodice, risultato_scrittura) = False Then
                GestMessaggi("", True, risultato_scrittura)
                Exit Sub
            End If
            StampaBarcode(False, newcodice, NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), descrDoc)


        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' When the order is deleted, deletes the archived data linked to it: header data first, then
    ''' row data.
    ''' </summary>
    Public Overridable Sub Ordini_Cancellazione()

        Dim objSalva As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim objOrdini As CLEORGSOR = Nothing

        Try

            objOrdini = Me.Entity


            ' A missing dataset, an empty table set, or a header table with no rows ends the
            ' method silently, because every later step reads TESTA row 0.
            If objOrdini.dsShared Is Nothing Then Exit Sub
            If objOrdini.dsShared.Tables.Count = 0 Then Exit Sub
            If objOrdini.dsShared.Tables("TESTA").Rows.Count = 0 Then Exit Sub


            ' When the gate or module check fails, nothing is deleted. If only viewing is enabled,
            ' the refused deletion is logged with the read-only message and the header keys.
            If Me("Ordini_Cancellazione") = False Or IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then
                If IsModuloVisualizzazioneAbilitato Then
                    Dim messaggio_errore As String = MSG_BF00_READONLY
                    Dim tt_et_tipork As String = NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_tipork"))
                    Dim tt_et_anno As Int16 = NTSCInt(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_anno"))
                    Dim tt_et_serie As String = NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_serie"))
                    Dim tt_et_numdoc As Integer = NTSCStr(objOrdini.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc"))
                    ' String values are passed through CStrSQL before they go into the log text,
                    ' while year and number are inserted as numbers.
                    Dim messaggio_oggetto As String = String.Format("errore: {0} et_tipork: {1} et_anno: {2} et_serie: {3} et_numdoc: {4}", CStrSQL(NTSCStr(messaggio_errore)), CStrSQL(tt_et_tipork), tt_et_anno, CStrSQL(tt_et_serie), tt_et_numdoc)
                    ScriviLog_Modulo_BF00("Ordini_Cancellazione", enumLogModuloOperazType.DELETE, messaggio_oggetto)
                End If

                Exit Sub
            End If


            '----------------------------------------------
            ' Prima mi salvo i valori chiave delle tabelle principali
            '----------------------------------------------
            If Me.Ordini_CreaArrayValoriChiavi(False, objOrdini.dsShared.Tables("TESTA"), objOrdini.dsShared.Tables("CORPO"), objSalva) = False Then
                Exit Sub
            End If

            '----------------------------------------------
            ' Ora cancello i dati
            '----------------------------------------------
            If Me.CancellaDati("ORDINI", objSalva) = False Then
                Exit Sub
            End If


            '----------------------------------------------
            ' Prima mi salvo i valori chiave delle tabelle principali
            '----------------------------------------------
            If Me.OrdiniRighe_CreaArrayValoriChiavi(False, True, False, Nothing, objSalva) = False Then
                Exit Sub
            End If

            '----------------------------------------------
            ' Ora cancello i dati
            '----------------------------------------------
            If Me.CancellaDati("ORDINI_RIGHE", objSalva) = False Then
                Exit Sub
            End If

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Restoring the document clears archived row data in one of two ways, depending on bNew.
    ''' </summary>
    Public Overridable Sub Ordini_Ripristino(ByVal bNew As Boolean)


        Dim objSalva As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim objOrdini As CLEORGSOR = Nothing

        Try

            objOrdini = Me.Entity


            If Me("Ordini_Ripristino") = False Or IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then
                Exit Sub
            End If


            '----------------------------------------------
            ' Ora effettuo le cancellazioni che sono dovute alla rimozione:
            '  - di righe nella RE03
            '----------------------------------------------
            If bNew Then

                '----------------------------------------------
                ' Prima mi salvo i valori chiave delle tabelle principali
                '----------------------------------------------
                If Me.OrdiniRighe_CreaArrayValoriChiavi(False, True, bNew, Nothing, objSalva) = False Then
                    Exit Sub
                End If


                '----------------------------------------------
                ' Ora cancello i dati
                '----------------------------------------------
                If Me.CancellaDati("ORDINI_RIGHE", objSalva) = False Then
                    Exit Sub
                End If
            Else
                Call OrdiniRighe_CancellazioneRigheRimosse()
            End If

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

End Class

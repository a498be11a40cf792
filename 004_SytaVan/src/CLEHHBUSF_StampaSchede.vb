' Toolbar handlers for several listing screens send the selected DataRow to document-management
' actions: archive, view, barcode label and automatic dossier. The screens are the client/supplier
' cards, the two order listings and the ledger postings. Each handler first queries the class's
' default indexer with its own method name and stops on False. It then fills the save keys of a
' ClsBusSalvataggio from the row's columns. It passes that object to the SDK call together with an
' object-kind code such as "ANAGRAFE_CLIENTI", "ORDINI" or "PRIMA_NOTA". Barcode handlers build a
' readable label text, pass it through an overridable hook, get the encoded string from objSdk and
' print. Dossier handlers run check, execute and show, in that order.
Imports Lanveren.BusinessFile.IntegrazioneSdk.Definizioni
Imports Lanveren.BusinessObject.DataAccess.Archiflow
Imports Lanveren.BusinessObject.Documents
Imports Lanveren.BusinessObject.GestoreFramework.Sicurezza
Imports Lanveren.BusinessObject.GestoreFramework.SoggettoLogato
Imports Lanveren.BusinessObject.Internazionalizzazione
Imports Lanveren.BusinessObject.Utilities.Utility

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    '--------------------------------------------------------------------------------
    Public Overridable Function StampaScadenzario_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean
        ' Default hook that only returns True; strInfoBarcode is ByRef, so an override can rewrite
        ' the label text, and if the body throws, the return value keeps its default of False.
        Try
            StampaScadenzario_IntegraStringaBarcode = True
        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Function
    ''' <summary>
    ''' Default check that always returns True unless an exception is raised, in which case the
    ''' unassigned result stays False.
    ''' </summary>
    Public Overridable Function StampaScadenzario_TestEventiBusinessFilePossibili() As Boolean
        Try
            StampaScadenzario_TestEventiBusinessFilePossibili = True
        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Function
#Region "Funzioni base Clienti/Fornitori"

    ''' <summary>
    ''' Builds the client/supplier save keys and runs the automatic dossier for them, then shows it;
    ''' each step returns False to stop the chain before the next one.
    ''' </summary>
    Public Overridable Sub StampaSchedeClienti_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drCorrente As DataRow)
        Dim ObjBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim strDitta As String = ""
        Dim intConto As Integer = 0
        Dim strTipo As String = ""
        Dim lstLead As List(Of Integer) = Nothing

        Try
            ' The indexer is asked with this method's exact name; a False result ends the handler
            ' before anything is read from the row.
            If Me("StampaSchedeClienti_VisualizzaFascicoloAutomaticoDaToolbar") = False Then Exit Sub


            If StampaSchedeClienti_TestEventiBusinessFilePossibili() = False Then
                Exit Sub
            End If


            ' The object must exist before the key call below, because its ListaInfoSalvataggio is
            ' handed over to be filled.
            ObjBusSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio


            ' Entity is cast to CLEMGSCHC; any other type throws InvalidCastException, which ends
            ' up in GestException.
            strTipo = CType(Me.Entity, CLEMGSCHC).strTipo

            strDitta = Me.oApp.Ditta


            ' km_conto goes through NTSCInt, so the account is always an Integer whatever the
            ' column holds.
            intConto = CLN__STD.NTSCInt(drCorrente("km_conto"))

            ' Here the fourth flag is True, as in the view handler; the archive handler passes
            ' False, so the lead list can differ between the actions.
            If GetListaLeads(strDitta, intConto, 0, True, False, True, lstLead) = False Then Exit Sub

            ' Keys are built from the database name, the company, the account and the lead list,
            ' and are written into ListaInfoSalvataggio of the same object used by the three
            ' dossier calls.
            If CLEHHCRAR.ClientiFornitori_CreazioneChiaviSalvataggio(CType(Me.oApp.Db, CLA__DBAS).Nome, strDitta, intConto, lstLead, ObjBusSalvataggio.ListaInfoSalvataggio) = False Then Exit Sub

            ' The dossier is executed only after this check passes, and it is shown only after
            ' execution succeeds; reordering would show or build a dossier that was never allowed.
            If FascicolazioneAutomaticaPossibile(ObjBusSalvataggio, "ANAGRAFE_CLIENTI", strTipo, "", "", True) = False Then Exit Sub

            If EseguiFascicolazioneAutomatica("ANAGRAFE_CLIENTI", strTipo, False, ObjBusSalvataggio) = False Then Exit Sub

            VisualizzaFascicoloAutomatico("ANAGRAFE_CLIENTI", ObjBusSalvataggio)

        Catch Ex As Exception
            GestException(Ex)
        End Try

    End Sub

    ''' <summary>
    ''' Archives the selected client/supplier. It needs both the indexer permission and
    ''' bVisualizzaTastoArchiviazione, plus the same validation as the dossier handler.
    ''' </summary>
    Public Overridable Sub StampaSchedeClienti_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim ObjBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim strDitta As String = ""
        Dim intConto As Integer = 0
        Dim strTipo As String = ""

        Dim lstLead As List(Of Integer) = Nothing

        Try
            ' Or does not short-circuit, so both operands are evaluated; either one being False
            ' exits.
            If Me("StampaSchedeClienti_ArchiviazioneDaToolbar") = False Or Me.bVisualizzaTastoArchiviazione = False Then Exit Sub
            If StampaSchedeClienti_TestEventiBusinessFilePossibili() = False Then
                Exit Sub
            End If

            strTipo = CType(Me.Entity, CLEMGSCHC).strTipo

            strDitta = Me.oApp.Ditta

            intConto = CLN__STD.NTSCInt(drCorrente("km_conto"))

            ' The lead list is fetched before the save object is created; only the key call needs
            ' that object.
            If GetListaLeads(strDitta, intConto, 0, False, False, True, lstLead) = False Then Exit Sub

            ObjBusSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            If CLEHHCRAR.ClientiFornitori_CreazioneChiaviSalvataggio(CType(Me.oApp.Db, CLA__DBAS).Nome, strDitta, intConto, lstLead, ObjBusSalvataggio.ListaInfoSalvataggio) = False Then Exit Sub

            ' Both trailing filters are "*", while the ORDINI handlers pass the order series in
            ' the second one.
            InserimentoDaSdk("ANAGRAFE_CLIENTI", strTipo, "*", "*", ObjBusSalvataggio)

        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the archived documents for the selected client/supplier. Unlike archiving and the
    ''' dossier, it skips StampaSchedeClienti_TestEventiBusinessFilePossibili, so only the indexer
    ''' gate applies.
    ''' </summary>
    Public Overridable Sub StampaSchedeClienti_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim ObjBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim strDitta As String = ""
        Dim intConto As Integer = 0
        Dim strTipo As String = ""

        Dim lstLead As List(Of Integer) = Nothing

        Try
            If Me("StampaSchedeClienti_VisualizzazioneDaToolbar") = False Then Exit Sub
            strTipo = CType(Me.Entity, CLEMGSCHC).strTipo

            strDitta = Me.oApp.Ditta

            intConto = CLN__STD.NTSCInt(drCorrente("km_conto"))

            If GetListaLeads(strDitta, intConto, 0, True, False, True, lstLead) = False Then Exit Sub


            ObjBusSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            If CLEHHCRAR.ClientiFornitori_CreazioneChiaviSalvataggio(CType(Me.oApp.Db, CLA__DBAS).Nome, strDitta, intConto, lstLead, ObjBusSalvataggio.ListaInfoSalvataggio) = False Then Exit Sub

            VisualizzazioneDaSdk("ANAGRAFE_CLIENTI", strTipo, "*", "*", ObjBusSalvataggio)

        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Validation shared by the client/supplier handlers. The result is True only if the
    ''' business-file test passes, dsSelect is set and the KEYMAG table has at least one row; every
    ''' failure path shows a message or relies on the default False.
    ''' </summary>
    Public Overridable Function StampaSchedeClienti_TestEventiBusinessFilePossibili() As Boolean
        Dim objDocumento As CLEMGSCHC = Nothing

        Try
            ' When Test_BusinessFile fails, no message is shown here.
            If Test_BusinessFile() = False Then
                StampaSchedeClienti_TestEventiBusinessFilePossibili = False
                Exit Function
            End If

            objDocumento = Me.Entity

            ' Without the dataset there is nothing to select an account from, so the user is told
            ' and the action stops.
            If objDocumento.dsSelect Is Nothing Then
                GestMessaggi("", False, "Datatable dati  non valorizzato")
                StampaSchedeClienti_TestEventiBusinessFilePossibili = False
                Exit Function
            End If

            ' If KEYMAG is absent, Tables returns Nothing and Rows throws; the catch then leaves
            ' the result False.
            If objDocumento.dsSelect.Tables("KEYMAG").Rows.Count = 0 Then
                GestMessaggi("", False, "Occorre selezionare una conto")
                StampaSchedeClienti_TestEventiBusinessFilePossibili = False
                Exit Function
            End If

            StampaSchedeClienti_TestEventiBusinessFilePossibili = True

        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Function

    ''' <summary>
    ''' Prints a barcode label for the selected client/supplier after the shared validation.
    ''' </summary>
    Public Overridable Sub StampaSchedeClienti_StampaBarcodeDaToolbar(ByVal drCorrente As DataRow)
        Dim strInfoBarcode As String = ""
        Dim strStringaBarcodeCompleta As String = ""
        Dim strMessaggioErrore As String = ""
        Dim intConto As Integer = 0

        Dim strTipo As String = ""
        Dim strDitta As String = ""


        Dim objDocumento As CLEMGSCHC = Nothing

        Try
            If Me("StampaSchedeClienti_StampaBarcodeDaToolbar") = False Then Exit Sub
            If StampaSchedeClienti_TestEventiBusinessFilePossibili() = False Then
                Exit Sub
            End If
            ' IMPOSTO I PARAMETRI per il calcolo della stringa
            objDocumento = Me.Entity
            strTipo = objDocumento.strTipo
            strDitta = Me.oApp.Ditta

            intConto = CLN__STD.NTSCInt(drCorrente.Item("km_conto"))

            ' The prefix depends on strTipo, case-insensitively: "c" or "C" with an_descr1 "Alfa"
            ' gives "Cliente: Alfa", and any other type gives "Fornitore: Alfa".
            strInfoBarcode = IIf(strTipo.ToUpper() = "C", "Cliente: ", "Fornitore: ").ToString & CLN__STD.NTSCStr(drCorrente.Item("an_descr1"))


            'Chiamata alla funzione che consente alla dittta di integrare un prefisso
            'alle info da stampare nella label, utilizzando i dati della stringa del barcode
            'Nota: Può essere utilizzata come aggiornamento di dati su file esterni con utilizzo del barcode
            If IntegraStringaBarcode(objDocumento, strInfoBarcode) = False Then
                ' A False from the hook stops the handler before any barcode string is requested.
                Exit Sub
            End If
            'Creazione della stringa con i dati che verranno restituiti nel momento della lettura del barcode
            If objSdk.CosruisciStringaPerBarcode_CliForn(CLN__STD.NTSCInt(intConto), _
                                             strStringaBarcodeCompleta, _
                                             strMessaggioErrore) = False Then

                ' The SDK's own error text is shown, with True as the flag, unlike the validation
                ' messages, which pass False.
                GestMessaggi("", True, strMessaggioErrore)
                Exit Sub
            End If

            ' Stampa delle etichette
            StampaBarcode(False, _
                          strStringaBarcodeCompleta, _
                           "", _
                          strInfoBarcode)

        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Sub
#End Region
#Region "Funzioni base Ordini"

    ''' <summary>
    ''' Archives the selected row from the ORDINI listing keyed by the ko_ columns; no validation
    ''' function is called, only the two gates.
    ''' </summary>
    Public Overridable Sub StampaSchedeOrdini_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim ObjBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Try
            If Me("StampaSchedeOrdini_ArchiviazioneDaToolbar") = False Or Me.bVisualizzaTastoArchiviazione = False Then Exit Sub


            ' The returned object, not the Nothing passed in, is what reaches InserimentoDaSdk.
            ObjBusSalvataggio = CLEHHCRAR.StampaSchedeOrdini_CreazioneChiaviSalvataggio(CType(Me.oApp.Db, CLA__DBAS).Nome, Me.oApp.Ditta, drCorrente, ObjBusSalvataggio)

            ' The order type ko_tipork and series ko_serie narrow the ORDINI object kind, and "*"
            ' leaves the last filter open.
            InserimentoDaSdk("ORDINI", CLN__STD.NTSCStr(drCorrente("ko_tipork")), CLN__STD.NTSCStr(drCorrente("ko_serie")), "*", ObjBusSalvataggio)

        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same key building as archiving, followed by the SDK view instead of an insert;
    ''' bVisualizzaTastoArchiviazione is not checked here.
    ''' </summary>
    Public Overridable Sub StampaSchedeOrdini_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim ObjBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try
            If Me("StampaSchedeOrdini_VisualizzazioneDaToolbar") = False Then Exit Sub

            ObjBusSalvataggio = CLEHHCRAR.StampaSchedeOrdini_CreazioneChiaviSalvataggio(CType(Me.oApp.Db, CLA__DBAS).Nome, Me.oApp.Ditta, drCorrente, ObjBusSalvataggio)

            VisualizzazioneDaSdk("ORDINI", CLN__STD.NTSCStr(drCorrente("ko_tipork")), CLN__STD.NTSCStr(drCorrente("ko_serie")), "*", ObjBusSalvataggio)

        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Sub


    ''' <summary>
    ''' Prints a label for a ko_ order row. The label text starts with the extended description of
    ''' the order type found through objSdk.
    ''' </summary>
    Public Overridable Sub StampaSchedeOrdini_StampaBarcodeDaToolbar(ByVal drCorrente As DataRow)
        Dim strStringaBarcodeCompleta As String = ""
        Dim strMessaggioErrore As String = ""
        Dim strInfoBarcode As String = ""
        Dim strTipoOrdine As String = ""
        Dim objBusCodificaInternaOggetti As Lanveren.BusinessObject.GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
        Try
            If Me("StampaSchedeOrdini_StampaBarcodeDaToolbar") = False Then Exit Sub

            ' A failed lookup ends the handler without a message.
            If objSdk.TrovaCodInternaOggetto("ORDINI", CLN__STD.NTSCStr(drCorrente.Item("ko_tipork")), objBusCodificaInternaOggetti) = False Then Exit Sub

            ' When the collection is Nothing or empty, strTipoOrdine stays "", so the label begins
            ' directly with " num.".
            If objBusCodificaInternaOggetti IsNot Nothing AndAlso objBusCodificaInternaOggetti.Count > 0 Then
                strTipoOrdine = objBusCodificaInternaOggetti(0).DescrizioneEstesa
            End If

            ' Example: description "Ordine", number 15, series " A " gives "Ordine num. 15/A del "
            ' plus the date; a blank series drops the "/" part, giving "Ordine num. 15 del ...".
            ' The date is taken from td_datord and formatted dd/MM/yyyy.
            strInfoBarcode = strTipoOrdine & _
                            " num. " & _
                            CLN__STD.NTSCInt(drCorrente.Item("ko_numord")) & _
                            IIf(CLN__STD.NTSCStr(drCorrente.Item("ko_serie")).Trim = "", "", "/" & CLN__STD.NTSCStr(drCorrente.Item("ko_serie")).Trim).ToString() & _
                            " del " & _
                            Format(drCorrente.Item("td_datord"), "dd/MM/yyyy")
            'Chiamata alla funzione che consente alla dittta di integrare un prefisso
            'alle info da stampare nella label, utilizzando i dati della stringa del barcode
            'Nota: Può essere utilizzata come aggiornamento di dati su file esterni con utilizzo del barcode
            If StampaSchedeOrdini_IntegraStringaBarcode(drCorrente, strInfoBarcode) = False Then
                ' A False from the order hook ends the handler, so an override can veto printing.
                Exit Sub
            End If
            'Creazione della stringa con i dati che verranno restituiti nel momento della lettura del barcode
            If objSdk.CosruisciStringaPerBarcode_Ordini(CLN__STD.NTSCStr(drCorrente.Item("ko_tipork")), _
                                                   CLN__STD.NTSCInt(drCorrente.Item("ko_anno")), _
                                                   CLN__STD.NTSCStr(drCorrente.Item("ko_serie")), _
                                                   CLN__STD.NTSCInt(drCorrente.Item("ko_numord")), _
                                                   strStringaBarcodeCompleta, _
                                                   strMessaggioErrore) = False Then

                ' The barcode string is encoded from tipork, year, series and number, and the
                ' label text is not part of it. On failure the SDK message is shown and nothing is
                ' printed.
                GestMessaggi("", True, strMessaggioErrore)
                Exit Sub
            End If

            ' Stampa delle etichette
            StampaBarcode(False, _
                          strStringaBarcodeCompleta, _
                          CLN__STD.NTSCStr(drCorrente.Item("ko_tipork")), _
                          strInfoBarcode)

        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Overridable hook for the ko_ order label; the default keeps strInfoBarcode unchanged and
    ''' returns True.
    ''' </summary>
    Public Overridable Function StampaSchedeOrdini_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean
        Try
            StampaSchedeOrdini_IntegraStringaBarcode = True
        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Function

    ''' <summary>
    ''' Automatic dossier for a ko_ order: the keys are built first, then the check, execute and
    ''' show steps run in that order.
    ''' </summary>
    Public Overridable Sub StampaSchedeOrdini_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drCorrente As DataRow)
        Dim ObjBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Try
            If Me("StampaSchedeOrdini_VisualizzaFascicoloAutomaticoDaToolbar") = False Then Exit Sub

            ObjBusSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            ' The return value of the key call is not tested, so the check below runs even if key
            ' building reported a problem; an empty new DataTable is passed in.
            CLEHHCRAR.Ordini_CreazioneChiaviFascicolazione(CType(Me.oApp.Db, CLA__DBAS).Nome, _
                                                    Me.oApp.Ditta, _
                                                    CLN__STD.NTSCStr(drCorrente("ko_tipork")), _
                                                    CLN__STD.NTSCInt(drCorrente("ko_anno")), _
                                                    CLN__STD.NTSCStr(drCorrente("ko_serie")), _
                                                    CLN__STD.NTSCInt(drCorrente("ko_numord")), _
                                                    New DataTable, _
                                                    ObjBusSalvataggio.ListaInfoSalvataggio)

            ' Type and series go through NTSCStr here, and "*" is the open last filter.
            If FascicolazioneAutomaticaPossibile(ObjBusSalvataggio, "ORDINI", CLN__STD.NTSCStr(drCorrente("ko_tipork")), CLN__STD.NTSCStr(drCorrente("ko_serie")), "*", True) = False Then Exit Sub

            ' This overload gets the raw column objects for type and series rather than NTSCStr
            ' results.
            If EseguiFascicolazioneAutomatica("ORDINI", drCorrente("ko_tipork"), drCorrente("ko_serie"), "*", True, False, ObjBusSalvataggio) = False Then Exit Sub

            VisualizzaFascicoloAutomatico("ORDINI", ObjBusSalvataggio)

        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Sub
#End Region
#Region "Funzioni base Brogliaccio Ordini"

    ''' <summary>
    ''' Archive for the listing keyed by td_ columns; it mirrors the ko_ version but uses
    ''' BrogliaccioOrdini_CreazioneChiaviSalvataggio.
    ''' </summary>
    Public Overridable Sub StampaBrogliaccioOrdini_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim ObjBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Try
            If Me("StampaBrogliaccioOrdini_ArchiviazioneDaToolbar") = False Or Me.bVisualizzaTastoArchiviazione = False Then Exit Sub

            ' As with the ko_ handler, the returned object replaces the Nothing that was passed.
            ObjBusSalvataggio = CLEHHCRAR.BrogliaccioOrdini_CreazioneChiaviSalvataggio(CType(Me.oApp.Db, CLA__DBAS).Nome, Me.oApp.Ditta, drCorrente, ObjBusSalvataggio)

            InserimentoDaSdk("ORDINI", CLN__STD.NTSCStr(drCorrente("td_tipork")), CLN__STD.NTSCStr(drCorrente("td_serie")), "*", ObjBusSalvataggio)

        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Sub

    ''' <summary>
    ''' View for td_ rows; only the indexer gate applies.
    ''' </summary>
    Public Overridable Sub StampaBrogliaccioOrdini_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim ObjBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Try
            If Me("StampaBrogliaccioOrdini_VisualizzazioneDaToolbar") = False Then Exit Sub

            ObjBusSalvataggio = CLEHHCRAR.BrogliaccioOrdini_CreazioneChiaviSalvataggio(CType(Me.oApp.Db, CLA__DBAS).Nome, Me.oApp.Ditta, drCorrente, ObjBusSalvataggio)

            VisualizzazioneDaSdk("ORDINI", CLN__STD.NTSCStr(drCorrente("td_tipork")), CLN__STD.NTSCStr(drCorrente("td_serie")), "*", ObjBusSalvataggio)

        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Sub


    ''' <summary>
    ''' Label for td_ rows; it builds the same text and barcode as the ko_ version, from the td_
    ''' columns.
    ''' </summary>
    Public Overridable Sub StampaBrogliaccioOrdini_StampaBarcodeDaToolbar(ByVal drCorrente As DataRow)
        Dim strStringaBarcodeCompleta As String = ""
        Dim strMessaggioErrore As String = ""
        Dim strInfoBarcode As String = ""
        Dim strTipoOrdine As String = ""
        Dim objBusCodificaInternaOggetti As Lanveren.BusinessObject.GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
        Try
            If Me("StampaBrogliaccioOrdini_StampaBarcodeDaToolbar") = False Then Exit Sub

            If objSdk.TrovaCodInternaOggetto("ORDINI", CLN__STD.NTSCStr(drCorrente.Item("td_tipork")), objBusCodificaInternaOggetti) = False Then Exit Sub

            If objBusCodificaInternaOggetti IsNot Nothing AndAlso objBusCodificaInternaOggetti.Count > 0 Then
                strTipoOrdine = objBusCodificaInternaOggetti(0).DescrizioneEstesa
            End If

            ' The blank-series rule and the dd/MM/yyyy date follow the same pattern as the ko_
            ' label.
            strInfoBarcode = strTipoOrdine & _
                            " num. " & _
                            CLN__STD.NTSCInt(drCorrente.Item("td_numord")) & _
                            IIf(CLN__STD.NTSCStr(drCorrente.Item("td_serie")).Trim = "", "", "/" & CLN__STD.NTSCStr(drCorrente.Item("td_serie")).Trim).ToString() & _
                            " del " & _
                            Format(drCorrente.Item("td_datord"), "dd/MM/yyyy")
            'Chiamata alla funzione che consente alla dittta di integrare un prefisso
            'alle info da stampare nella label, utilizzando i dati della stringa del barcode
            'Nota: Può essere utilizzata come aggiornamento di dati su file esterni con utilizzo del barcode
            If StampaBrogliaccioOrdini_IntegraStringaBarcode(drCorrente, strInfoBarcode) = False Then
                Exit Sub
            End If
            'Creazione della stringa con i dati che verranno restituiti nel momento della lettura del barcode
            If objSdk.CosruisciStringaPerBarcode_Ordini(CLN__STD.NTSCStr(drCorrente.Item("td_tipork")), _
                                                   CLN__STD.NTSCInt(drCorrente.Item("td_anno")), _
                                                   CLN__STD.NTSCStr(drCorrente.Item("td_serie")), _
                                                   CLN__STD.NTSCInt(drCorrente.Item("td_numord")), _
                                                   strStringaBarcodeCompleta, _
                                                   strMessaggioErrore) = False Then

                ' The SDK message is shown and printing is skipped when the barcode string cannot
                ' be built.
                GestMessaggi("", True, strMessaggioErrore)
                Exit Sub
            End If

            ' Stampa delle etichette
            StampaBarcode(False, _
                          strStringaBarcodeCompleta, _
                          CLN__STD.NTSCStr(drCorrente.Item("td_tipork")), _
                          strInfoBarcode)

        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Sub

    ''' <summary>
    ''' Default td_ label hook; it returns True and leaves the text unchanged.
    ''' </summary>
    Public Overridable Function StampaBrogliaccioOrdini_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean
        Try
            StampaBrogliaccioOrdini_IntegraStringaBarcode = True
        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Function

    ''' <summary>
    ''' Dossier for td_ rows, with the same sequence as the ko_ handler.
    ''' </summary>
    Public Overridable Sub StampaBrogliaccioOrdini_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drCorrente As DataRow)
        Dim ObjBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Try
            If Me("StampaBrogliaccioOrdini_VisualizzaFascicoloAutomaticoDaToolbar") = False Then Exit Sub

            ObjBusSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio

            ' The key call's result is ignored, as in the ko_ handler, and an empty DataTable is
            ' passed.
            CLEHHCRAR.Ordini_CreazioneChiaviFascicolazione(CType(Me.oApp.Db, CLA__DBAS).Nome, _
                                                    Me.oApp.Ditta, _
                                                    CLN__STD.NTSCStr(drCorrente("td_tipork")), _
                                                    CLN__STD.NTSCInt(drCorrente("td_anno")), _
                                                    CLN__STD.NTSCStr(drCorrente("td_serie")), _
                                                    CLN__STD.NTSCInt(drCorrente("td_numord")), _
                                                    New DataTable, _
                                                    ObjBusSalvataggio.ListaInfoSalvataggio)

            If FascicolazioneAutomaticaPossibile(ObjBusSalvataggio, "ORDINI", CLN__STD.NTSCStr(drCorrente("td_tipork")), CLN__STD.NTSCStr(drCorrente("td_serie")), "*", True) = False Then Exit Sub

            If EseguiFascicolazioneAutomatica("ORDINI", drCorrente("td_tipork"), drCorrente("td_serie"), "*", True, False, ObjBusSalvataggio) = False Then Exit Sub

            VisualizzaFascicoloAutomatico("ORDINI", ObjBusSalvataggio)

        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Sub
#End Region
#Region "Funzioni base pAdri Prima Nota"

    ''' <summary>
    ''' Dossier for a ledger posting. It uses two save objects: one for the posting itself, and one
    ''' passed alongside it to execution only.
    ''' </summary>
    Public Overridable Sub Partitari_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drCorrente As DataRow)
        Dim ObjBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim ObjBusSalvataggioPnConRif As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim intCausale As Integer = 0

        Try
            If Me("Partitari_VisualizzaFascicoloAutomaticoDaToolbar") = False Then Exit Sub

            If Partitari_TestEventiBusinessFilePossibili() = False Then Exit Sub

            ' DataRow throws ArgumentException for a missing column, so rows that carry only
            ' xpn_causale fall back to that column; if both are missing, the outer catch ends the
            ' handler.
            Try
                intCausale = CLN__STD.NTSCInt(drCorrente("pn_causale"))
            Catch ex As Exception
                intCausale = CLN__STD.NTSCInt(drCorrente("xpn_causale"))
            End Try

            ' Keys come from codditt, pn_datreg as a date and pn_numreg as a string; both save
            ' objects start as Nothing, and a False result stops the chain.
            If PrimaNota_CreaArrayValoriChiaviFascicolazione(CLN__STD.NTSCStr(drCorrente("codditt")), _
                                                             CLN__STD.NTSCDate(drCorrente("pn_datreg")), _
                                                             CLN__STD.NTSCStr(drCorrente("pn_numreg")), _
                                                             ObjBusSalvataggio, _
                                                             ObjBusSalvataggioPnConRif) = False Then Exit Sub


            ' The check uses the causal code as the type filter and only the first save object.
            If FascicolazioneAutomaticaPossibile(ObjBusSalvataggio, "PRIMA_NOTA", intCausale, "", "", True) = False Then Exit Sub

            ' Execution receives both save objects, but only the first one is shown afterwards.
            If EseguiFascicolazioneAutomatica("PRIMA_NOTA", intCausale, "", "", True, False, True, ObjBusSalvataggio, ObjBusSalvataggioPnConRif) = False Then Exit Sub

            VisualizzaFascicoloAutomatico("PRIMA_NOTA", ObjBusSalvataggio)

        Catch Ex As Exception
            GestException(Ex)
        End Try
    End Sub

#End Region
End Class

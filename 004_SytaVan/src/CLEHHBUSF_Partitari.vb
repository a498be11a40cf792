Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports Lanveren.BusinessObject.GestoreFramework
Imports Lanveren.BusinessObject.GestoreFramework.ClsBus_CodificaInternaOggetti

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Variables"
#End Region

#Region "Partitari"
    Overridable Sub Partitari_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)

        '-------Business File--------
        Dim objBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim strTipoDoc As String
        Dim strSerieDoc As String
        Dim lngNumdoc As Integer
        '----------------------------

        'DESCRIZIONE: 
        'INPUT: Entity, objSdK
        'OUTPUT: None
        'DA USARE: Quando OCLD passa Livello e NomeProcedura

        strTipoDoc = "0"
        strSerieDoc = " "
        lngNumdoc = 0

        Try
            ' This uses Or, not OrElse, so both tests always run. Archiving needs the entry point
            ' to be enabled and bVisualizzaTastoArchiviazione to be True; viewing and printing do
            ' not check the flag.
            If Me("Partitari_ArchiviazioneDaToolbar") = False Or Me.bVisualizzaTastoArchiviazione = False Then
                Exit Sub
            End If

            If Partitari_TestEventiBusinessFilePossibili() = False Then
                Exit Sub
            End If

            'Recupero causale:da cursore
            Try
                'fare prima try con pn_
                lngNumdoc = NTSCInt(drCorrente("pn_causale"))
            Catch ex As Exception
                ' A DataRow lookup on a column the row lacks throws, so rows without pn_causale
                ' fall back to xpn_causale. If neither column exists, the second throw reaches the
                ' outer Catch and nothing is archived.
                lngNumdoc = NTSCInt(drCorrente("xpn_causale"))
            End Try

            'Passo 1: Istanzia e crea 2° struttura dati 
            If PrimaNota_CreaArrayValoriChiavi(False, NTSCStr(drCorrente("codditt")), NTSCDate(drCorrente("pn_datreg")), NTSCStr(drCorrente("pn_numreg")), objBusSalvataggio) = False Then
                Exit Sub
            End If

            If PrimaNota_CercaInfoRegistro(NTSCStr(drCorrente("codditt")), NTSCDate(drCorrente("pn_datreg")), NTSCStr(drCorrente("pn_numreg")), strTipoDoc, strSerieDoc) = False Then
                Exit Sub
            End If

            'Containerizzazione Archiviazione
            'Se dovesse fallire l'archiviazione gestista loggando e gestendo direttamente nei DLL
            InserimentoDaSdk("PRIMA_NOTA", CStr(lngNumdoc), strSerieDoc, strTipoDoc, objBusSalvataggio)

        Catch ex As Exception
            ' Errors are reported here and not rethrown, so callers cannot tell whether archiving
            ' succeeded.
            GestException(ex)
        End Try

    End Sub

    Overridable Sub Partitari_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)

        '-------Business File--------
        Dim objBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        '----------------------------

        'DESCRIZIONE: 
        'INPUT: Entity, objSdK
        'OUTPUT: None
        'DA USARE: Quando OCLD passa Livello e NomeProcedura

        Try
            If Me("Partitari_VisualizzazioneDaToolbar") = False Then
                Exit Sub
            End If

            If Partitari_TestEventiBusinessFilePossibili() = False Then
                Exit Sub
            End If

            'Passo 1: Istanzia e crea 2° struttura dati 
            If PrimaNota_CreaArrayValoriChiavi(True, NTSCStr(drCorrente("codditt")), NTSCDate(drCorrente("pn_datreg")), NTSCStr(drCorrente("pn_numreg")), objBusSalvataggio) = False Then
                Exit Sub
            End If

            'Containerizzazione Archiviazione
            'Se dovesse fallire l'archiviazione gestista loggando e gestendo direttamente nei DLL
            VisualizzazioneDaSdk("PARTITARIO", "", "*", "*", objBusSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Overridable Sub Partitari_StampaBarcodeDaToolbar(ByVal drCorrente As DataRow)

        '-------Business File -------------------
        Dim strTmp As String = ""
        Dim strInfoBarcode As String = ""
        Dim strMessaggio As String = ""
        '-----------------------------------------

        'DESCRIZIONE: Evento x Business File
        'INPUT: Entity, objSdK
        'OUTPUT: None
        'DA USARE: Quando ArchiviazioneDlg passa Livello e NomeProcedura

        Try
            If Me("Partitari_StampaBarcodeDaToolbar") = False Then
                Exit Sub
            End If

            Dim bEsito As Boolean
            ' A Nothing objSdk fails here with a NullReferenceException, which is handled by
            ' GestException.
            Dim m_obj_Sdk_Sytavan As Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk = objSdk

            ' The GARDENIA check runs before Partitari_TestEventiBusinessFilePossibili, so the GARDENIA path
            ' skips those checks. The base GARDENIA override is empty, so in that case nothing is
            ' printed.
            If m_obj_Sdk_Sytavan.IsPersonalizzazioneGardenia() = True Then
                Partitari_StampaBarcodeDaToolbar_GARDENIA(drCorrente)
                Exit Sub
            End If

            If Partitari_TestEventiBusinessFilePossibili() = False Then
                Exit Sub
            End If

            ' Imposto tutte le variabili legate al documento
            bEsito = ocldHhBusF.PrimaNota_GetInfoPerBarcode(True, NTSCStr(drCorrente("codditt")), NTSCInt(drCorrente("pn_numreg")), NTSCDate(drCorrente("pn_datreg")), 0, "", 0, "", strInfoBarcode)

            If bEsito = False Then
                Exit Sub
            End If

            If Partitari_IntegraStringaBarcode(drCorrente, strInfoBarcode) = False Then
                Exit Sub
            End If

            ' Only the calendar day goes into the barcode; the time part is dropped.
            bEsito = m_obj_Sdk_Sytavan.CosruisciStringaPerBarcode_PrimaNota(NTSCDate(drCorrente("pn_datreg")).Date, NTSCInt(drCorrente("pn_numreg")), strTmp, strMessaggio)


            If bEsito = False Then
                GestMessaggi("", True, strMessaggio)
                Exit Sub
            End If

            ' For prima nota labels the document type argument is always empty.
            StampaBarcode(False, strTmp, "", strInfoBarcode)

        Catch ex As Exception
            GestException(ex)
        End Try


    End Sub

    Overridable Sub Partitari_StampaBarcodeDaToolbar_GARDENIA(ByVal drCorrente As DataRow)

    End Sub

    ''' <summary>
    ''' This is an override hook that returns True by default. If an override throws, the result
    ''' stays False and the barcode is not printed.
    ''' </summary>
    Overridable Function Partitari_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean

        'DESCRIZIONE: Evento x Business File
        'INPUT: drCorrente
        'OUTPUT: strInfoBarcode,boolean
        'DA USARE: Quando ArchiviazioneDlg passa Livello e NomeProcedura
        '-------Business File-----------------------

        '-------------------------------------------
        Try
            Partitari_IntegraStringaBarcode = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' The result starts as False, so any exception (Entity not a CLECGPART, a missing PRINOT
    ''' table) makes the function return False after GestException.
    ''' </summary>
    Overridable Function Partitari_TestEventiBusinessFilePossibili() As Boolean

        'DESCRIZIONE: Evento x Business File
        'INPUT: drCorrente
        'OUTPUT: strInfoBarcode,boolean
        'DA USARE: Quando ArchiviazioneDlg passa Livello e NomeProcedura

        '-------Business File-----------------------
        Dim objTmp As CLECGPART = Nothing
        '-------------------------------------------

        Try
            If Test_BusinessFile() = False Then
                Partitari_TestEventiBusinessFilePossibili = False
                Exit Function
            End If

            objTmp = Entity

            If objTmp.dsSharedPers Is Nothing Then
                GestMessaggi("", False, "Datatable dati partitario non valorizzato")
                Partitari_TestEventiBusinessFilePossibili = False
                Exit Function
            End If

            ' This checks that the shared PRINOT table has rows; it does not check drCorrente
            ' itself.
            If objTmp.dsSharedPers.Tables("PRINOT").Rows.Count = 0 Then
                GestMessaggi("", False, "Occorre selezionare una registrazione")
                Partitari_TestEventiBusinessFilePossibili = False
                Exit Function
            End If

            Partitari_TestEventiBusinessFilePossibili = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

#End Region

#Region "Prima Nota"

    Overridable Sub VisPrimaNota_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drPrimaNota As DataRow)

        '-------Business File--------
        Dim objBusWorkFile As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim objBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        '----------------------------
        '-------BusinessOggetto------------
        Dim lngNumCausale As Integer = 0
        Dim objTmp As CLECGSTPN = Nothing
        '----------------------------
        Dim dummyex As Exception

        'DESCRIZIONE: Evento x Business File 
        'INPUT: PrimaNota | objSdk
        'OUTPUT: None
        'DA USARE:

        Try
            'Ci passerei anche la d.Row di PrimaNota
            'Verifica se il metodo è presente nel Business File
            If Me("VisPrimaNota_VisualizzaFascicoloAutomaticoDaToolbar") = False Then
                Exit Sub
            End If

            If VisPrimaNota_TestEventiBusinessFilePossibili(drPrimaNota) = False Then
                Exit Sub
            End If

            'Recupero causale: da cursore
            'Gestione causale flussi
            objTmp = Entity
            ' If xpn_causale is also missing, the inner Catch throws to the outer one and no
            ' filing happens.
            Try
                lngNumCausale = NTSCInt(drPrimaNota("pn_causale"))
            Catch dummyex
                lngNumCausale = NTSCInt(drPrimaNota("xpn_causale"))
            End Try

            ' Order matters here: the keys build both objBusWorkFile and objBusSalvataggio, and
            ' the possibility check, the automatic filing and the final view all read
            ' objBusWorkFile.
            If PrimaNota_CreaArrayValoriChiaviFascicolazione(objTmp.strDittaCorrente, NTSCDate(drPrimaNota("pn_datreg")), NTSCStr(drPrimaNota("pn_numreg")), objBusWorkFile, objBusSalvataggio) = False Then
                Exit Sub
            End If

            If FascicolazioneAutomaticaPossibile(objBusWorkFile, "PRIMA_NOTA", lngNumCausale, "", "", True) = False Then
                Exit Sub
            End If

            If EseguiFascicolazioneAutomatica("PRIMA_NOTA", lngNumCausale, "", "", True, False, True, objBusWorkFile, objBusSalvataggio) = False Then
                Exit Sub
            End If

            ' The file is shown only after EseguiFascicolazioneAutomatica has returned True.
            VisualizzaFascicoloAutomatico("PRIMA_NOTA", objBusWorkFile)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Overridable Sub VisPrimaNota_ArchiviazioneDaToolbar(ByVal drPrimaNota As DataRow)
        Dim oCleCgStpn As CLECGSTPN = Nothing

        '-------Business File--------
        Dim objBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim strTipoDoc As String
        Dim strSerieDoc As String
        Dim lngNumdoc As Integer
        '----------------------------

        'DESCRIZIONE: Evento x Business File
        'INPUT: Entity, objSdK
        'OUTPUT: None
        'DA USARE: Quando OCLD passa Livello e NomeProcedura


        strTipoDoc = "0"
        strSerieDoc = " "
        lngNumdoc = 0
        Try
            ' As in the ledger, Or evaluates both sides. Archiving also requires
            ' bVisualizzaTastoArchiviazione.
            If Me("VisPrimaNota_ArchiviazioneDaToolbar") = False Or Me.bVisualizzaTastoArchiviazione = False Then
                Exit Sub
            End If

            If VisPrimaNota_TestEventiBusinessFilePossibili(drPrimaNota) = False Then
                Exit Sub
            End If

            oCleCgStpn = Entity

            'Passo 1: Istanzia e crea 2° struttura dati
            If PrimaNota_CreaArrayValoriChiavi(True, oCleCgStpn.strDittaCorrente, NTSCDate(drPrimaNota("pn_datreg")), NTSCStr(drPrimaNota("pn_numreg")), objBusSalvataggio) = False Then
                Exit Sub
            End If

            'Recupero causale:da cursore
            'fare prima try con pn_
            Try
                lngNumdoc = NTSCInt(drPrimaNota("pn_causale"))
            Catch ex As Exception
                lngNumdoc = NTSCInt(drPrimaNota("xpn_causale"))
            End Try

            If PrimaNota_CercaInfoRegistro(oCleCgStpn.strDittaCorrente, NTSCDate(drPrimaNota("pn_datreg")), NTSCStr(drPrimaNota("pn_numreg")), strTipoDoc, strSerieDoc) = False Then
                Exit Sub
            End If

            'Containerizzazione Archiviazione
            'Se dovesse fallire l'archiviazione gestista loggando e gestendo direttamente nei DLL
            InserimentoDaSdk("PRIMA_NOTA", CStr(lngNumdoc), strSerieDoc, strTipoDoc, objBusSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Overridable Sub VisPrimaNota_VisualizzazioneDaToolbar(ByVal drPrimaNota As DataRow)

        '-------Business File--------
        Dim objBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        '----------------------------
        Dim oCleCgStpn As CLECGSTPN = Nothing
        Dim lngTipoDoc As Integer = 0

        'DESCRIZIONE: Evento x Business File
        'INPUT: Entity, objSdK
        'OUTPUT: None
        'DA USARE: Quando OCLD passa Livello e NomeProcedura
        Try
            If Me("VisPrimaNota_VisualizzazioneDaToolbar") = False Then
                Exit Sub
            End If

            'Verifica se ci sono le condizioni(pre business file) per leggere il bisogno del Bus F... vedi Standard
            If VisPrimaNota_TestEventiBusinessFilePossibili(drPrimaNota) = False Then
                Exit Sub
            End If

            oCleCgStpn = Entity

            'Passo 1: Istanzia e crea 2° struttura dati
            If PrimaNota_CreaArrayValoriChiavi(True, oCleCgStpn.strDittaCorrente, NTSCDate(drPrimaNota("pn_datreg")), NTSCStr(drPrimaNota("pn_numreg")), objBusSalvataggio) = False Then
                Exit Sub
            End If


            'Lasciare lngTipoDoc passata da SDK come prima non letta sotto
            'Gestione causale flussi
            Try
                lngTipoDoc = NTSCInt(drPrimaNota("pn_causale"))
            Catch ex As Exception
                lngTipoDoc = NTSCInt(drPrimaNota("xpn_causale"))
            End Try

            'Containerizzazione Visualizzazione
            'Se dovesse fallire la visualizzazione gestista loggando e gestendo direttamente nei DLL
            VisualizzazioneDaSdk("PRIMA_NOTA", NTSCStr(lngTipoDoc), "*", "*", objBusSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Overridable Sub VisPrimaNota_StampaBarcodeDaToolbar(ByVal drPrimaNota As DataRow)

        '-------Business File --------------------------------------
        Dim strTmp As String = ""
        Dim strInfoBarcode As String = ""
        Dim strMessaggio As String = ""
        '----------------------------------------------------------
        Dim oCleCgStpn As CLECGSTPN = Nothing

        Try
            If Me("VisPrimaNota_StampaBarcodeDaToolbar") = False Then
                Exit Sub
            End If

            If VisPrimaNota_TestEventiBusinessFilePossibili(drPrimaNota) = False Then
                Exit Sub
            End If

            oCleCgStpn = Entity

            If ocldHhBusF.PrimaNota_GetInfoPerBarcode(True, oCleCgStpn.strDittaCorrente, NTSCInt(drPrimaNota("pn_numreg")), NTSCDate(drPrimaNota("pn_datreg")), 0, "", 0, "", strInfoBarcode) = False Then
                Exit Sub
            End If

            'Ci passerei strInfoBarcode come parametro di ritorno
            If VisPrimaNota_IntegraStringaBarcode(drPrimaNota, strInfoBarcode) = False Then
                Exit Sub
            End If

            ' objSdk is used directly here, with no GARDENIA branch as in the ledger version.
            If objSdk.CosruisciStringaPerBarcode_PrimaNota(NTSCDate(drPrimaNota("pn_datreg")).Date, NTSCInt(drPrimaNota("pn_numreg")), strTmp, strMessaggio) = False Then
                GestMessaggi("", True, strMessaggio)
                Exit Sub
            End If


            StampaBarcode(False, strTmp, "", strInfoBarcode)

        Catch ex As Exception
            GestException(ex)
        End Try


    End Sub

    ''' <summary>
    ''' This override hook returns True by default. An exception leaves it False, which stops the
    ''' print.
    ''' </summary>
    Overridable Function VisPrimaNota_IntegraStringaBarcode(ByVal drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean

        'DESCRIZIONE: Evento x Business File
        'INPUT: drCorrente
        'OUTPUT: strInfoBarcode,boolean
        'DA USARE: Quando ArchiviazioneDlg passa Livello e NomeProcedura
        '-------Business File-----------------------

        '-------------------------------------------
        Try
            VisPrimaNota_IntegraStringaBarcode = True
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    ''' <summary>
    ''' The only row check is for Nothing; missing pn_datreg or pn_numreg columns fail later in the
    ''' caller and are handled there.
    ''' </summary>
    Overridable Function VisPrimaNota_TestEventiBusinessFilePossibili(ByVal drPrimaNota As DataRow) As Boolean

        'DESCRIZIONE: Verifica se sono coinvolti dati di BusinessFile
        'INPUT: Nessuno
        'OUTPUT: Boolean
        '-------Business File--------

        '----------------------------

        Try
            If Test_BusinessFile() = False Then
                VisPrimaNota_TestEventiBusinessFilePossibili = False
                Exit Function
            End If

            If drPrimaNota Is Nothing Then
                GestMessaggi("", False, "Occorre selezionare una registrazione")
                VisPrimaNota_TestEventiBusinessFilePossibili = False
                Exit Function
            End If

            VisPrimaNota_TestEventiBusinessFilePossibili = True

        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

#End Region

#Region "FattDiffInterattiva"

    Overridable Sub FattDiffInterattiva_ArchiviazioneDaToolbar()

        '-------Business File--------
        Dim objBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        '----------------------------
        Dim oCleVeFdin As CLEVEFDIN = Nothing

        'DESCRIZIONE: Archiviazione dati estratti da fattura
        'INPUT: Entity
        'OUTPUT: None
        'DA USARE: Nel pulsante di archiviazione

        Try
            oCleVeFdin = Entity

            'A seconda degli eventuali filtri i dati possono essere null
            If oCleVeFdin.dsShared Is Nothing OrElse oCleVeFdin.dsShared.Tables.Count = 0 OrElse oCleVeFdin.dsShared.Tables("TESTMAG").Rows.Count = 0 Then
                Exit Sub
            End If

            If Me("FattDiffInterattiva_ArchiviazioneDaToolbar") = False Or Me.bVisualizzaTastoArchiviazione = False Then
                Exit Sub
            End If

            'Controllo se i dati a disposizione nell'oggetto appartengono al Businessfile
            If FattDiffInterattiva_TestEventiBusinessFilePossibili(False) = False Then
                Exit Sub
            End If

            'Passo 1: Istanzia e crea 2° struttura dati
            If FattDiffInterattiva_CreaArrayValoriChiavi(False, oCleVeFdin.dsShared.Tables("TESTMAG"), oCleVeFdin.dsShared.Tables("ELENCODDT"), objBusSalvataggio) = False Then
                Exit Sub
            End If

            'Containerizzazione Archiviazione
            'Se dovesse fallire l'archiviazione gestista loggando e gestendo direttamente nei DLL
            InserimentoDaSdk("DOC_MAG", NTSCStr(oCleVeFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork")), NTSCStr(oCleVeFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_serie")), "*", objBusSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    Overridable Sub FattDiffInterattiva_VisualizzazioneDaToolbar()

        '-------Business File--------
        Dim objBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        '----------------------------
        Dim oCleVeFdin As CLEVEFDIN = Nothing

        'DESCRIZIONE: Visualizzazione dati estratti da fattura
        'INPUT: Entity
        'OUTPUT: None
        'DA USARE: Nel pulsante di archiviazione

        Try
            oCleVeFdin = Entity

            'A seconda degli eventuali filtri i dati possono essere null
            If oCleVeFdin.dsShared Is Nothing OrElse oCleVeFdin.dsShared.Tables.Count = 0 OrElse oCleVeFdin.dsShared.Tables("TESTMAG").Rows.Count = 0 Then
                Exit Sub
            End If

            If Me("FattDiffInterattiva_VisualizzazioneDaToolbar") = False Then
                Exit Sub
            End If

            'Controllo se i dati a disposizione nell'oggetto appartengono al Businessfile
            If FattDiffInterattiva_TestEventiBusinessFilePossibili(False) = False Then
                Exit Sub
            End If

            'Passo 1: Istanzia e crea 2° struttura dati
            If FattDiffInterattiva_CreaArrayValoriChiavi(True, oCleVeFdin.dsShared.Tables("TESTMAG"), oCleVeFdin.dsShared.Tables("ELENCODDT"), objBusSalvataggio) = False Then
                Exit Sub
            End If

            'Containerizzazione Archiviazione
            'Se dovesse fallire l'archiviazione gestista loggando e gestendo direttamente nei DLL
            VisualizzazioneDaSdk("DOC_MAG", NTSCStr(oCleVeFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork")), NTSCStr(oCleVeFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_serie")), "*", objBusSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub


    Overridable Sub FattDiffInterattiva_StampaBarcodeDaToolbar()

        '-------Business File -------------------
        Dim strTmp As String = ""
        Dim oCleVeFdin As CLEVEFDIN = Nothing
        Dim strDescrTipoDoc As String = ""
        Dim strInfoDoc As String = ""
        Dim objListCodInt As ClsBus_CodificaInternaOggetti_Collection = Nothing
        Dim strMessaggio As String = ""
        '----------------------------------------------------------

        'DESCRIZIONE: Evento x Business File
        'INPUT: Entity, objSdK
        'OUTPUT: None
        'DA USARE: Quando ArchiviazioneDlg passa Livello e NomeProcedura


        Try
            oCleVeFdin = Entity

            If Me("FattDiffInterattiva_StampaBarcodeDaToolbar") = False Then
                Exit Sub
            End If

            ' Rows(0) needs at least one TESTMAG row. This method has no empty-data guard, so an
            ' empty or missing table goes to GestException. A False from TrovaCodInternaOggetto
            ' exits with no message.
            If objSdk.TrovaCodInternaOggetto("DOC_MAG", NTSCStr(oCleVeFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork")), objListCodInt) = False Then
                Exit Sub
            End If
            ' With no internal code found, strDescrTipoDoc stays "" and the label begins with "
            ' num. ".
            If IsNothing(objListCodInt) = False AndAlso objListCodInt.Count > 0 Then
                strDescrTipoDoc = objListCodInt(0).DescrizioneEstesa
            End If

            ' For example, description "Fattura", tm_numdoc 125 and serie "A " give "Fattura num.
            ' 125/A del " followed by tm_datdoc as dd/MM/yyyy. A blank or all-space serie drops
            ' the "/" part.
            strInfoDoc = strDescrTipoDoc & " num. " & NTSCInt(oCleVeFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_numdoc")) & IIf(NTSCStr(
                oCleVeFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_serie")).Trim = "", "", "/" & NTSCStr(oCleVeFdin.dsShared.Tables(
                "TESTMAG").Rows(0)("tm_serie")).Trim) & " del " & Format(oCleVeFdin.dsShared.Tables("TESTMAG").Rows(0)(
                "tm_datdoc"), "dd/MM/yyyy")

            If IntegraStringaBarcode(oCleVeFdin, strInfoDoc) = False Then
                Exit Sub
            End If

            ' The barcode is built from tm_tipork, tm_anno, tm_serie and tm_numdoc of the first
            ' row only.
            If objSdk.CosruisciStringaPerBarcode_DocMag(NTSCStr(oCleVeFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork")), NTSCInt(oCleVeFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_anno")), NTSCStr(oCleVeFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_serie")), NTSCInt(oCleVeFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_numdoc")), strTmp, strMessaggio) = False Then
                GestMessaggi("", True, strMessaggio)
                Exit Sub
            End If

            ' Unlike the prima nota labels, the document type is passed as the third argument.
            StampaBarcode(False, strTmp, NTSCStr(oCleVeFdin.dsShared.Tables("TESTMAG").Rows(0)("tm_tipork")), strInfoDoc)

        Catch ex As Exception
            GestException(ex)
        End Try


    End Sub

    Overridable Sub FattDiffInterattiva_Cancellazione()

        '-------Business File--------
        Dim objBusSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        '----------------------------
        Dim oCleVeFdin As CLEVEFDIN = Nothing

        'DESCRIZIONE: Cancellazione dati estratti da fattura
        'INPUT: Entity
        'OUTPUT: None
        'DA USARE: Nel pulsante di archiviazione

        Try
            oCleVeFdin = Entity

            'A seconda degli eventuali filtri i dati possono essere null
            If oCleVeFdin.dsShared Is Nothing OrElse oCleVeFdin.dsShared.Tables.Count = 0 OrElse oCleVeFdin.dsShared.Tables("TESTMAG").Rows.Count = 0 Then
                Exit Sub
            End If

            ' Deletion is gated on IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive
            ' rather than bVisualizzaTastoArchiviazione, and it skips
            ' FattDiffInterattiva_TestEventiBusinessFilePossibili.
            If Me("FattDiffInterattiva_Cancellazione") = False Or Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then
                Exit Sub
            End If

            'Passo 1: Istanzia e crea 2° struttura dati
            If FattDiffInterattiva_CreaArrayValoriChiavi(False, oCleVeFdin.dsShared.Tables("TESTMAG"), oCleVeFdin.dsShared.Tables("ELENCODDT"), objBusSalvataggio) = False Then
                Exit Sub
            End If

            'Containerizzazione Archiviazione
            'Se dovesse fallire l'archiviazione gestista loggando e gestendo direttamente nei DLL
            CancellaDati("DOC_MAG", objBusSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

#End Region

End Class

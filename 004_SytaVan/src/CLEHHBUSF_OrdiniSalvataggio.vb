' Links an order document to the business-file archive when the order is saved, and keeps the
' archive in step with the order's rows and with the CRM offers those rows come from.
' Ordini_Salvataggio is the entry point. It checks the module flags, builds the header key from
' row 0 of the shared TESTA table, and deletes archive entries for removed rows before it updates
' the header and the remaining rows. It then runs automatic archiving, offer linking, barcode
' handling and a prompt for manual archiving. The row helpers all depend on
' OrdiniRighe_GetRigheConDocAssociati, which splits the archived rows into those still on the
' order and those removed. BusFCalledBySalva, bControlliEffettuati, the SDK folder-control switch
' and the 94/96 licence-message switch are set only for the length of the save, and the Finally
' block resets them.
Imports System.Runtime.CompilerServices
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__BASE

Partial Public Class CLEHHBUSF
  Inherits CLE__BASN
#Region "Variabili"

#End Region

#Region "Costanti"
#End Region
#Region "Overloads"


#End Region
#Region "Functions"
#Region "Functions Ordini"

#Region "EventiInterni"
  ''' <summary>
  ''' Returns True only at the final statement. Every guard returns False, and so does an exception:
  ''' after GestException the Function ends with no assignment, so it yields the Boolean default,
  ''' False. strErrore is filled by the licence check, the read-only branch and
  ''' Ordini_ArchiviazioneAutomatica.
  ''' </summary>
  Public Overridable Function Ordini_Salvataggio(bArchiviazioneMassiva As Boolean, strBarcodeGenerico As String, bBarcordeMantieniFile As Boolean, ByRef strErrore As String) As Boolean
    Dim ocldOggCaller As CLEORGSOR = Nothing
    Dim sqlTestataSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
    Dim dAggiornamento As New Dictionary(Of String, Object)
    Dim dAggiornamentoEliminazione As New Dictionary(Of String, Object)
    Dim bArchiviazioneRighe As Boolean = True
    Dim strTABELLA_BUSINESS_TESTA As String = "bsorgsor"
    Dim bArchiviareCorpo As Boolean = True
    Try
      ' These flags are cleared in Finally, so every exit path resets them, including the early
      ' Returns inside Try.
      BusFCalledBySalva = True
      bControlliEffettuati = False

      If Not IsModuloIntegrazioneAbilitatoArchivAutomatica Then
        strErrore = "Modulo integrazione con Business non attivo"
        Ordini_Salvataggio = False
        Exit Function
      End If
      ' Decides whether the row and header update block below runs. The 94/96 bundle check later
      ' forces it to True before automatic archiving.
      bArchiviareCorpo = IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive

      bControlliEffettuati = True
      objSdk.SetDisabilitaControlliDocFascicoli(True)

      ocldOggCaller = Entity
      With ocldOggCaller.dsShared
        ' At least one TESTA row is required. Row 0 is treated as the document header everywhere
        ' below.
        If ocldOggCaller.dsShared Is Nothing OrElse .Tables.Count = 0 OrElse .Tables("TESTA").Rows.Count = 0 Then
          Return False
        End If

        ' Fills sqlTestataSalvataggio with the header key values. The same object is reused by
        ' AggiornaDati, automatic archiving, the barcode call and InserimentoDaSdk.
        If Not Ordini_CreaArrayValoriChiavi(False, ocldOggCaller.dsShared.Tables("TESTA"), ocldOggCaller.dsShared.Tables("CORPO"), sqlTestataSalvataggio) Then
          Return False
        End If
      End With
      Dim eArchAutoResult As enumArchAutoResultType

      ' In read-only mode nothing is archived. The attempt is logged with the document key and the
      ' function returns False, leaving MSG_BF00_READONLY in strErrore.
      If (IsModuloVisualizzazioneAbilitato = True) Then
        strErrore = MSG_BF00_READONLY
        Dim strTipoRork As String
        Dim sqlAnno As Short
        Dim strSerie As String
        Dim intNumDoc As Integer
        With ocldOggCaller.dsShared.Tables("TESTA").Rows(0)
          strTipoRork = NTSCStr(.Item("et_tipork"))
          sqlAnno = CShort(NTSCInt(.Item("et_anno")))
          strSerie = NTSCStr(.Item("et_serie"))
          ' The number goes through a string before CInt, so an empty or non-numeric et_numdoc
          ' throws and ends in the Catch, which returns False.
          intNumDoc = CInt(NTSCStr(.Item("et_numdoc")))
        End With
        Dim strNote As String = String.Format("errore: {0} et_tipork: {1} et_anno: {2} et_serie: {3} et_numdoc: {4}",
                                               CStrSQL(NTSCStr(strErrore)), CStrSQL(strTipoRork), sqlAnno, CStrSQL(strSerie), intNumDoc)
        ' bNew chooses how the rejected save is logged: INSERT for a new document, UPDATE for an
        ' existing one.
        Dim eType As enumLogModuloOperazType = IIf(ocldOggCaller.bNew, enumLogModuloOperazType.INSERT, enumLogModuloOperazType.UPDATE)
        ScriviLog_Modulo_BF00("Ordini_Salvataggio", eType, strNote)
        Return False
      Else
        If bArchiviareCorpo Then
          If (ocldOggCaller.bNew) Then
            ' For a new document, both dictionaries are keyed on mo_numord. One holds the number
            ' read from the header and the other holds IdArchRighePerDocNuovi, and both go to the
            ' bulk update before any row work starts.
            dAggiornamento.Add("mo_numord", DocMag_Ordini_Testa_GetCampoNumero(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)))
            dAggiornamentoEliminazione.Add("mo_numord", IdArchRighePerDocNuovi)
            If Not AggiornamentoMassivoValoriBusSalvataggioDoc(dAggiornamento, dAggiornamentoEliminazione) Then Return False
          End If
          ' Decided per document type (et_tipork). If this block is skipped, it keeps its initial
          ' True, so the offer and folder row steps further down still run.
          bArchiviazioneRighe = ChekArchiviazioneRighe(strTABELLA_BUSINESS_TESTA, NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_tipork")))
          ' Removed rows are dealt with before any update, so the later updates only see rows that
          ' still exist on the order.
          OrdiniRighe_CancellazioneRigheRimosse()
          OrdiniRigheDatiNonProprietari_CancellazioneRigheRimosse()
          ' The header data is updated only for an existing document, and only when
          ' ChekNonEffettuareAggiornaDati returns True for this document type.
          If (Not ocldOggCaller.bNew AndAlso ChekNonEffettuareAggiornaDati(strTABELLA_BUSINESS_TESTA, NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_tipork")))) Then AggiornaDati("ORDINI", sqlTestataSalvataggio)
          If bArchiviazioneRighe Then OrdiniRighe_AggiornamentoDati()
        End If

        ' With the 94/96 bundle, row archiving is forced on and the licence message is suppressed.
        ' Finally turns the suppression off again.
        If IsModuloBF_94_96_Abilitato Then
          bArchiviareCorpo = True
          NoMessLicenzaArchAutomBundle_94_96(True)
        End If
        eArchAutoResult = enumArchAutoResultType.NoArchAuto
        Dim bArchTestata As Boolean = Ordini_ArchiviazioneAutomatica(sqlTestataSalvataggio, bArchiviazioneMassiva, strErrore, bArchiviareCorpo, eArchAutoResult)
        ' A failure with NoArchAuto aborts only during mass archiving; an interactive save carries
        ' on. A licence failure always aborts, and shows strErrore only when the save is
        ' interactive. Any other result continues.
        If Not bArchTestata AndAlso eArchAutoResult = enumArchAutoResultType.NoArchAuto Then
          If bArchiviazioneMassiva Then Return False
        ElseIf Not bArchTestata AndAlso eArchAutoResult = enumArchAutoResultType.NoArchAutoLicenzaUtente Then
          If Not bArchiviazioneMassiva Then GestMessaggi("MSG_EXCLAMATION", False, strErrore)
          Return False
        End If
      End If
      ' Offer linking follows the same row-archiving decision as the row updates.
      If bArchiviazioneRighe Then
        OrdiniRighe_OfferteRigheAggiornamentoDati()
        OrdiniRighe_OfferteTestateAggiornamentoDati()
      End If

      'chek per archiviazione barcode
      If (strBarcodeGenerico.Trim <> "") Then
        ArchiviazioneTramiteBarcodeGenerici(True, bBarcordeMantieniFile, strBarcodeGenerico, "ORDINI", NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", sqlTestataSalvataggio)
      End If

      Dim strRetMsg As String

      ' The question is asked only for a newly created document whose type is configured for it.
      ' Answering YES and then failing InserimentoDaSdk makes the whole save return False.
      If ocldOggCaller.bNew AndAlso VisualizzaMsgArchManualeDopoNuovo("BSORGSOR", NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_tipork"))) Then
        strRetMsg = GestMessaggi("MSG_YESNO", False, "Si desidera archiviare files da associare al documento appena creato?").RetValue
        If strRetMsg = "YES" Then
          If Not InserimentoDaSdk("ORDINI", NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", sqlTestataSalvataggio) Then
            Return False
          End If
        End If
      End If


      If bArchiviazioneRighe Then OrdiniRighe_AggiornamentoDatiFascicolo()
      Ordini_AggiornamentoDatiFascicolo()

      ' Remembered here so the fixed-barcode check below can tell whether a generic barcode
      ' already covered this document.
      bBarcodeGenericoInserito = (strBarcodeGenerico.Trim <> "")

      'gestione barcode nucleo fisso
      If (Not bArchiviazioneMassiva AndAlso ocldOggCaller.bNew AndAlso bControlloBarcodeStampato_BNORGSOR) AndAlso Not (_frmChiamante Is Nothing) AndAlso _frmChiamante.Name = "FRMORGSOR" Then
        If (ArchiviazioneBarcodePossibile("ORDINI", NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", False)) Then
          If (Not bBarcodeStampato AndAlso Not bBarcodeGenericoInserito) Then
            GestMessaggi("MSG_EXCLAMATION", False, MsgBarcodeNonStampato)
          End If
          bBarcodeStampato = False
          bBarcodeGenericoInserito = False
        End If
      End If
      'fine gestione barcode nucleo fisso

      Return True
    Catch ex As Exception
      GestException(ex)
    Finally
      ' Runs on every exit. The SDK folder controls are switched back on only when objSdk exists.
      bControlliEffettuati = False
      If objSdk IsNot Nothing Then objSdk.SetDisabilitaControlliDocFascicoli(False)
      BusFCalledBySalva = False
      NoMessLicenzaArchAutomBundle_94_96(False)
    End Try
  End Function
#End Region
#Region "Eventi allULTERIORI INTERFACCE FUNZIONALI PER VISUALIZZAZIONE DOCUMENTI"
  ''' <summary>
  ''' Returns False when Test_BusinessFile fails, or when the document is still new and the
  ''' operation is not row-level. An exception also yields False through GestException and the
  ''' Boolean default.
  ''' </summary>
  Public Overridable Function Ordini_TestEventiBusinessFilePossibili(bArchRiga As Boolean) As Boolean
    ' test di vitale importanza! neutralizza tutti gli 
    ' eventi di tutte le maschere legati al BUFI se ritorna false!
    Try
      If Not Test_BusinessFile() Then Return False
      With (CType(Entity, CLEORGSOR))
        If .bNew And bArchRiga = False Then
          GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il documento corrente.")
          Return False
        End If
      End With
      Return True
    Catch ex As Exception
      GestException(ex)
    End Try
  End Function
#End Region
#Region "Righe"
  ''' <summary>
  ''' Defaults to principal archive entries only.
  ''' </summary>
  Public Overridable Function OrdiniRighe_GetRigheConDocAssociati(ByRef dtRighePresenti As DataTable, ByRef dtRigheEliminate As DataTable) As Boolean
    Return OrdiniRighe_GetRigheConDocAssociati(True, dtRighePresenti, dtRigheEliminate)
  End Function
  ''' <summary>
  ''' Compares the rows that have archive entries with the order's current rows, matching on
  ''' mo_riga. For example, if the archive holds rows 1, 2 and 3 and the order now has rows 1 and 3,
  ''' dtRighePresenti receives current rows 1 and 3 and dtRigheEliminate receives archived row 2. If
  ''' there are no current rows or no archive entries, it returns True with both outputs Nothing, so
  ''' callers must test for Nothing.
  ''' </summary>
  Public Overridable Function OrdiniRighe_GetRigheConDocAssociati(bSoloPrincipale As Boolean, ByRef dtRighePresenti As DataTable, ByRef dtRigheEliminate As DataTable) As Boolean
    Dim sqlTestataSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
    Dim ocldOggCaller As CLEORGSOR
    Dim dtOld As DataTable = New DataTable()
    Dim strArrCampiKey() As String = Nothing
    Dim dtFix As DataTable = New DataTable()
    Dim strArrRowsDelete() As DataRow = Nothing
    Dim dtAppoggio As DataTable = Nothing
    Dim dtAppoggioDocumenti As New DataTable
    Try
      dtRighePresenti = Nothing
      dtRigheEliminate = Nothing

      ocldOggCaller = Entity
      'CONDIZIONE PER NON ENTRARE IN QUESTA FUNZIONE
      If Not Me.Item("OrdiniRighe_GetRigheConDocAssociati") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
        Return False
      End If

      'VALORE CHIAVE TESTA ORDINI
      If Not OrdiniRighe_CreaArrayValoriChiavi(True, True, False, Nothing, sqlTestataSalvataggio) Then
        Return False
      End If

      '' trovo il file
      If Not RicercaBusSalvataggioDoc(bSoloPrincipale, "ORDINI_RIGHE", sqlTestataSalvataggio, dtOld) Then
        Return False
      End If

      dtAppoggio = ocldHhBusF.Ordini_GetRighe(NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("codditt")), NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCInt(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_serie")), DocMag_Ordini_Testa_GetCampoNumero(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)))
      '' estraggo le righe non soddisfacento le condizioni
      If dtAppoggio Is Nothing OrElse dtAppoggio.Rows.Count = 0 Then
        Return True
      End If

      If dtOld Is Nothing OrElse dtOld.Rows.Count = 0 Then
        Return True
      End If

      ' ReDim(4) gives five slots, 0 to 4, holding the full row key.
      ReDim strArrCampiKey(4)
      strArrCampiKey(0) = "mo_tipork"
      strArrCampiKey(1) = "mo_anno"
      strArrCampiKey(2) = "mo_serie"
      strArrCampiKey(3) = "mo_numord"
      strArrCampiKey(4) = "mo_riga"

      ' Several archived files on the same row collapse to one row per key, so each row is counted
      ' once.
      dtFix = GetDistinctDataTable(dtOld, strArrCampiKey)

      'imposto struttura e dati di ritorno
      dtRighePresenti = New DataTable
      dtRigheEliminate = New DataTable
      ' Clone copies only the schema, which replaces the empty tables created just above. Rows are
      ' added by ImportRow in the loop.
      dtRighePresenti = dtAppoggio.Clone
      dtRigheEliminate = dtFix.Clone
      For Each objRow As DataRow In dtFix.Rows
        ' Matches only on the row number, because every current row already belongs to this
        ' document. If there are duplicates, only the first match is imported.
        strArrRowsDelete = dtAppoggio.Select("mo_riga=" & NTSCInt(objRow("mo_riga")))
        If strArrRowsDelete Is Nothing OrElse strArrRowsDelete.Length = 0 Then
          dtRigheEliminate.ImportRow(objRow)
        Else
          dtRighePresenti.ImportRow(strArrRowsDelete(0))
        End If
      Next


      Return True
    Catch ex As Exception
      GestException(ex)
    End Try

  End Function

  ''' <summary>
  ''' For each removed row, builds a request with a single principal entry on movord. It carries
  ''' AziendaBusiness from the database name plus the six key fields. CancellaDati is called once
  ''' per row, so N removed rows mean N calls.
  ''' </summary>
  Public Overridable Function OrdiniRighe_CancellazioneRigheRimosse() As Boolean
    Dim sqlTestataSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
    Dim sqlInfoSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio = Nothing
    Dim dtBusUpdate As DataTable = Nothing
    Dim dtAppoggio As DataTable = Nothing

    Try
      'CONDIZIONE PER NON ENTRARE IN QUESTA FUNZIONE
      If Not Me.Item("OrdiniRighe_CancellazioneRigheRimosse") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
        Return False
      End If

      '' estrazione le righe non soddisfacento le condizioni
      If Not OrdiniRighe_GetRigheConDocAssociati(dtAppoggio, dtBusUpdate) Then Return False

      '' Se non trovo i file esco 
      If dtBusUpdate IsNot Nothing Then
        For Each objRow As DataRow In dtBusUpdate.Rows
          sqlTestataSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio()
          sqlTestataSalvataggio.ListaInfoSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

          sqlInfoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio()
          With sqlInfoSalvataggio
            .bPrincipale = True
            .TabellaGestionale = "movord"
            .ListCampiValore = New Dictionary(Of String, String)
            .ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            .ListCampiValore.Add("codditt", NTSCStr(objRow("codditt")))
            .ListCampiValore.Add("mo_tipork", NTSCStr(objRow("mo_tipork")))
            .ListCampiValore.Add("mo_anno", NTSCStr(objRow("mo_anno")))
            .ListCampiValore.Add("mo_serie", NTSCStr(objRow("mo_serie")))
            .ListCampiValore.Add("mo_numord", NTSCStr(objRow("mo_numord")))
            .ListCampiValore.Add("mo_riga", NTSCStr(objRow("mo_riga")))
          End With
          sqlTestataSalvataggio.ListaInfoSalvataggio.Add(sqlInfoSalvataggio)

          CancellaDati("ORDINI_RIGHE", sqlTestataSalvataggio)
        Next
      End If
      Return True
    Catch ex As Exception
      GestException(ex)
    End Try
  End Function
  ''' <summary>
  ''' Unlike the other row helpers, this one returns True when it is switched off, so the save is
  ''' not treated as failed. It runs only when offer-row linking is enabled.
  ''' </summary>
  Public Overridable Function OrdiniRigheDatiNonProprietari_CancellazioneRigheRimosse() As Boolean
    Dim sqlTestataSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
    Dim sqlInfoSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio = Nothing
    Dim dtBusUpdate As DataTable = Nothing
    Dim dtAppoggio As DataTable = Nothing

    Try
      'CONDIZIONE PER NON ENTRARE IN QUESTA FUNZIONE
      If Not Me.Item("OrdiniRigheDatiNonProprietari_CancellazioneRigheRimosse") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
        Return True
      End If

      If Not bCollegaRigheOffertaImpegno Then Return True
      '' estraggo le righe non soddisfacento le condizioni
      If Not OrdiniRighe_GetRigheConDocAssociati(False, dtAppoggio, dtBusUpdate) Then Return False

      '' Se non trovo i file esco 
      If dtBusUpdate IsNot Nothing Then
        For Each objRow As DataRow In dtBusUpdate.Rows
          sqlTestataSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio()
          sqlTestataSalvataggio.ListaInfoSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

          sqlInfoSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio()
          With sqlInfoSalvataggio
            .bPrincipale = True
            .TabellaGestionale = "movord"
            .ListCampiValore = New Dictionary(Of String, String)
            .ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            .ListCampiValore.Add("codditt", NTSCStr(objRow("codditt")))
            .ListCampiValore.Add("mo_tipork", NTSCStr(objRow("mo_tipork")))
            .ListCampiValore.Add("mo_anno", NTSCStr(objRow("mo_anno")))
            .ListCampiValore.Add("mo_serie", NTSCStr(objRow("mo_serie")))
            .ListCampiValore.Add("mo_numord", NTSCStr(objRow("mo_numord")))
            .ListCampiValore.Add("mo_riga", NTSCStr(objRow("mo_riga")))
          End With
          sqlTestataSalvataggio.ListaInfoSalvataggio.Add(sqlInfoSalvataggio)
          CancellaDatiNonProprietari("CRM_OFFERTE_RIG", sqlTestataSalvataggio)
        Next
      End If
      Return True
    Catch ex As Exception
      GestException(ex)
    End Try
  End Function

  ''' <summary>
  ''' Uses only the rows still on the order. Each row is fed alone through dtMail to the key
  ''' builder, and then to AggiornaDati and AggiornamentoMappatura.
  ''' </summary>
  Public Overridable Function OrdiniRighe_AggiornamentoDati() As Boolean
    Dim sqlTestataSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
    Dim dtBusUpdate As DataTable = Nothing
    Dim dtAppoggio As DataTable = Nothing
    Dim dtMail As DataTable = Nothing
    Dim ocldOggCaller As CLEORGSOR = Nothing
    Try
      ocldOggCaller = Entity

      'CONDIZIONE PER NON ENTRARE IN QUESTA FUNZIONE
      If Not Me.Item("OrdiniRighe_AggiornamentoDati") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
        Return False
      End If


      '' estraggo le righe non soddisfacento le condizioni
      If Not OrdiniRighe_GetRigheConDocAssociati(dtAppoggio, dtBusUpdate) Then Return False

      '' Se non trovo i file esco 
      If dtAppoggio IsNot Nothing Then
        dtMail = New DataTable
        dtMail = dtAppoggio.Clone

        For Each objRow As DataRow In dtAppoggio.Rows
          sqlTestataSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
          ' Clearing before the import keeps dtMail to exactly one row, so the keys built describe
          ' only the current row.
          dtMail.Clear()
          dtMail.ImportRow(objRow)
          OrdiniRighe_CreaArrayValoriChiavi(False, False, False, dtMail, sqlTestataSalvataggio)

          AggiornaDati("ORDINI_RIGHE", sqlTestataSalvataggio)

          ' The keys are rebuilt into the same object before the mapping update. The document type
          ' and series come from the header.
          OrdiniRighe_CreaArrayValoriChiavi(False, False, False, dtMail, sqlTestataSalvataggio)

          AggiornamentoMappatura("ORDINI_RIGHE", NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", sqlTestataSalvataggio)
        Next

      End If


      Return True
    Catch ex As Exception
      GestException(ex)
    End Try
  End Function
  ''' <summary>
  ''' Works on every current order row, not on the archive comparison. Only rows with mo_oqnum
  ''' greater than 0 are passed to AssociazioneTardiva under CRM_OFFERTE_RIG.
  ''' </summary>
  Public Overridable Function OrdiniRighe_OfferteRigheAggiornamentoDati() As Boolean
    Dim sqlTestataSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
    Dim dtAppoggio As DataTable = Nothing
    Dim ocldOggCaller As CLEORGSOR = Nothing
    Try

      ' Checked before the Item switch, so a save with offer linking disabled gets True from here.
      If Not bCollegaRigheOffertaImpegno Then Return True

      ocldOggCaller = Entity

      'CONDIZIONE PER NON ENTRARE IN QUESTA FUNZIONE
      If Not Me.Item("OrdiniRighe_OfferteRigheAggiornamentoDati") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
        Return False
      End If

      'VALORE CERCATO
      dtAppoggio = ocldHhBusF.Ordini_GetRighe(NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("codditt")), NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCInt(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_serie")), DocMag_Ordini_Testa_GetCampoNumero(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)))

      If dtAppoggio Is Nothing OrElse dtAppoggio.Rows.Count = 0 Then
        Return True
      End If

      '' Se non trovo i file esco 
      If dtAppoggio IsNot Nothing Then
        Dim strCodDitt As String = NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("codditt"))
        For Each objRow As DataRow In dtAppoggio.Rows
          sqlTestataSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
          sqlTestataSalvataggio.ListaInfoSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)

          ' Each qualifying row gets its own request object, and AssociazioneTardiva is called
          ' only when the key builder succeeds.
          If objRow("mo_oqnum") > 0 Then
            If OrdiniRighe_CreaArrayValoriChiavi_PerAssociazioneTardiva_RigheOfferte(sqlTestataSalvataggio.ListaInfoSalvataggio, strCodDitt, objRow) Then
              AssociazioneTardiva("CRM_OFFERTE_RIG", sqlTestataSalvataggio, True)
            End If
          End If
        Next
      End If

      Return True
    Catch ex As Exception
      GestException(ex)
    End Try
  End Function
  ''' <summary>
  ''' Same pass as the offer-row linking, but it builds header keys with
  ''' Ordini_CreaArrayValoriChiavi_PerAssociazioneTardiva_RigheOfferte and targets CRM_OFFERTE. The
  ''' call is made once per qualifying row, so two rows from the same offer produce two calls.
  ''' </summary>
  Public Overridable Function OrdiniRighe_OfferteTestateAggiornamentoDati() As Boolean
    Dim sqlTestataSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
    Dim dtAppoggio As DataTable = Nothing
    Dim ocldOggCaller As CLEORGSOR = Nothing
    Try

      If Not bCollegaTestaOffertaImpegno Then Return True

      ocldOggCaller = Entity


      'CONDIZIONE PER NON ENTRARE IN QUESTA FUNZIONE
      If Not Me.Item("OrdiniRighe_OfferteTestateAggiornamentoDati") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
        Return False
      End If

      'VALORE CERCATO
      dtAppoggio = ocldHhBusF.Ordini_GetRighe(NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("codditt")), NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCInt(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("et_serie")), DocMag_Ordini_Testa_GetCampoNumero(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)))

      If dtAppoggio Is Nothing OrElse dtAppoggio.Rows.Count = 0 Then
        Return True
      End If

      Dim strCodDitt As String = NTSCStr(ocldOggCaller.dsShared.Tables("TESTA").Rows(0)("codditt"))

      '' Se non trovo i file esco 
      sqlTestataSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
      sqlTestataSalvataggio.ListaInfoSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)
      If dtAppoggio IsNot Nothing Then
        For Each objRow As DataRow In dtAppoggio.Rows
          sqlTestataSalvataggio = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio
          sqlTestataSalvataggio.ListaInfoSalvataggio = New List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)
          If objRow("mo_oqnum") > 0 Then
            If Ordini_CreaArrayValoriChiavi_PerAssociazioneTardiva_RigheOfferte(sqlTestataSalvataggio.ListaInfoSalvataggio, strCodDitt, objRow) Then
              AssociazioneTardiva("CRM_OFFERTE", sqlTestataSalvataggio, True)
            End If
          End If
        Next
      End If

      Return True
    Catch ex As Exception
      GestException(ex)
    End Try
  End Function
#End Region

#End Region
#End Region
End Class

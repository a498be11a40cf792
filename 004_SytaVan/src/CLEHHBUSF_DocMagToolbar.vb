' Links the document open in this form, whose entity is cast to CLEVEBOLL, to document-archive
' operations run through the SDK. Every method reads the header row from the shared "TESTA" table
' (et_tipork, et_serie, et_anno, et_numdoc). Most of them build a ClsBusSalvataggio key set for
' the document ("DOC_MAG") or for a selected row ("DOC_MAG_RIGHE"). They then pass it to one final
' call that inserts, views, files, deletes or prints a barcode. Each step returns early on
' failure, and exceptions go to GestException.
Imports Lanveren.Itl.BusinessObject.Utils.TypeLib
Imports Lanveren.Itl.BusinessObject.Utils.TypeLib.enums
Imports Lanveren.Itl.BusinessObject.Utils.TypeLib.[shared]
Imports System.Drawing
Imports System.IO
Imports System.Drawing.Printing

Imports System.Xml.Serialization
Imports Lanveren.BusinessObject
Imports Lanveren.BusinessObject.Utilities
Imports Lanveren.BusinessObject.Utilities.Utility
Imports Lanveren.BusinessObject.GestoreFramework
Imports Lanveren.Sdk.IntegrazioneSdk
Imports SytaVan.BEHHCRAR_BusinessObject_BussinessFile
Imports Lanveren.BusinessObject.rubrica
Imports SytaVan.CLN__STD
Imports SytaVan.CLN_CFG
Imports Lanveren.FileManager
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__APPL
Imports SytaVan.CLN_BR
Imports SytaVan.CLE__BASN

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Variabili Dichiarazione"
#End Region

  ''' <summary>
  ''' Runs automatic filing for one selected row. It maps the row, builds the filing keys, checks
  ''' that filing is allowed for this header type and series, and then files. Any failed step
  ''' returns False. A caught exception also yields False, because the function ends without a
  ''' Return value.
  ''' </summary>
  Public Overridable Function DocMagRighe_FascicolazioneAutomatica(ByVal drRigaSelezionata As DataRow, ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
    Try
      Dim oCleBoll As CLEVEBOLL = Nothing
      oCleBoll = CType(Entity, CLEVEBOLL)
      ' The ByRef argument is replaced once the cast succeeds, so the caller gets a new object
      ' even when a later step fails.
      informazioniFascicolazione = New ClsBusSalvataggio
      Dim dtMappature As DataTable = Nothing
      ' Row-level methods map the selected row with the "ec_"/"mm_" prefixes and the DOC_MAG
      ' origin.
      If Not GetDatatablePerMappature(drRigaSelezionata, dtMappature, "ec_", "mm_", enumProvenienzaGetDtMappature.DOC_MAG) Then
        Return False
      End If
      If Not DocMagRighe_CreaArrayValoriChiaviFascicolazione(dtMappature, informazioniFascicolazione) Then
        Return False
      End If
      ' The check and the filing call both receive the same object type, the header's type and
      ' series, and "*", so they judge the same configuration.
      If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "DOC_MAG_RIGHE", NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", bVisMsgFascicolazioneNonAmmessa) Then
        Return False
      End If
      ' bTemporaneo is passed through, so a caller can run the filing in temporary mode.
      If Not EseguiFascicolazioneAutomatica("DOC_MAG_RIGHE", NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", True, bTemporaneo, informazioniFascicolazione) Then
        Return False
      End If
      Return True
    Catch ex As Exception
      GestException(ex)
    End Try
  End Function

  ''' <summary>
  ''' Archives the selected row from the toolbar. The insertion receives the first mapped row
  ''' together with the keys.
  ''' </summary>
  Public Overridable Sub DocMagRighe_ArchiviazioneDaToolbar(ByVal drRigaSelezionata As DataRow)
    Dim oInfoSalvataggio As ClsBusSalvataggio = Nothing
    Dim oCleBoll As CLEVEBOLL = Nothing
    Dim dtMappature As DataTable = Nothing
    Try
      oCleBoll = CType(Entity, CLEVEBOLL)
      ' Because Or does not short-circuit, both conditions are evaluated. Archiving also requires
      ' bVisualizzaTastoArchiviazione to be set.
      If Not Me("DocMagRighe_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then
        Return
      End If
      If Not DocMag_TestEventiBusinessFilePossibili(False, True) Then
        Return
      End If
      If Not GetDatatablePerMappature(drRigaSelezionata, dtMappature, "ec_", "mm_", enumProvenienzaGetDtMappature.DOC_MAG) Then
        Return
      End If
      ' The first flag is False here and True in the row-viewing method; the third flag passes the
      ' entity's bNew state.
      If Not DocMagRighe_CreaArrayValoriChiavi(False, False, oCleBoll.bNew, dtMappature, oInfoSalvataggio) Then
        Return
      End If
      InserimentoDaSdk("DOC_MAG_RIGHE", NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", dtMappature.Rows(0), oInfoSalvataggio)
    Catch ex As Exception
      GestException(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Opens the archive view for the whole document, built from both the header table and the
  ''' "CORPO" table.
  ''' </summary>
  Public Overridable Sub DocMag_VisualizzazioneDaToolbar()
    Dim oInfoSalvataggio As ClsBusSalvataggio = Nothing
    Dim oCleBoll As CLEVEBOLL = Nothing
    Try
      If Not Me("DocMag_VisualizzazioneDaToolbar") Then
        Return
      End If
      oCleBoll = CType(Entity, CLEVEBOLL)
      ' Returns quietly when there is no dataset, no tables or no header row, before any Rows(0)
      ' access.
      If oCleBoll.dsShared Is Nothing OrElse oCleBoll.dsShared.Tables.Count = 0 OrElse oCleBoll.dsShared.Tables("TESTA").Rows.Count = 0 Then
        Return
      End If
      If Not DocMag_TestEventiBusinessFilePossibili(False, False) Then
        Return
      End If
      If Not DocMag_CreaArrayValoriChiavi(True, oCleBoll.dsShared.Tables("TESTA"), oCleBoll.dsShared.Tables("CORPO"), oInfoSalvataggio) Then
        Return
      End If
      VisualizzazioneDaSdk("DOC_MAG", NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", oInfoSalvataggio)
    Catch ex As Exception
      GestException(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Header-level automatic filing. It follows the row version, but maps the header row with the
  ''' "et_"/"td_" prefixes and the ORDINI origin. It always files in non-temporary mode.
  ''' </summary>
  Public Overridable Function DocMag_FascicolazioneAutomatica(ByRef informazioniFascicolazione As ClsBusSalvataggio, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
    Try
      Dim oCleBoll As CLEVEBOLL = Nothing
      oCleBoll = CType(Entity, CLEVEBOLL)
      informazioniFascicolazione = New ClsBusSalvataggio
      Dim dtMappature As DataTable = Nothing
      If Not GetDatatablePerMappature(oCleBoll.dsShared.Tables("TESTA").Rows(0), dtMappature, "et_", "td_", enumProvenienzaGetDtMappature.ORDINI) Then
        Return False
      End If
      ' The keys are written straight into ListaInfoSalvataggio of the object just created, using
      ' the header type as text.
      If Not DocMag_CreaArrayValoriChiaviPerFascicolazioneAutomatica(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork").ToString(), informazioniFascicolazione.ListaInfoSalvataggio) Then
        Return False
      End If
      If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "DOC_MAG", NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", bVisMsgFascicolazioneNonAmmessa) Then
        Return False
      End If
      If Not EseguiFascicolazioneAutomatica("DOC_MAG", NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", True, False, informazioniFascicolazione) Then
        Return False
      End If
      Return True
    Catch ex As Exception
      GestException(ex)
    End Try
  End Function

  ''' <summary>
  ''' Views the archive entries of the selected row. It mirrors the archiving method but calls the
  ''' viewing SDK method.
  ''' </summary>
  Public Overridable Sub DocMagRighe_VisualizzazioneDaToolbar(ByVal drRigaSelezionata As DataRow)
    Dim oInfoSalvataggio As ClsBusSalvataggio = Nothing
    Dim oCleBoll As CLEVEBOLL = Nothing
    Dim dtMappature As DataTable = Nothing
    Try
      oCleBoll = CType(Entity, CLEVEBOLL)
      If Not Me("DocMagRighe_VisualizzazioneDaToolbar") Then
        Return
      End If
      If Not DocMag_TestEventiBusinessFilePossibili(False, True) Then
        Return
      End If
      If Not GetDatatablePerMappature(drRigaSelezionata, dtMappature, "ec_", "mm_", enumProvenienzaGetDtMappature.DOC_MAG) Then
        Return
      End If
      If Not DocMagRighe_CreaArrayValoriChiavi(True, False, oCleBoll.bNew, dtMappature, oInfoSalvataggio) Then
        Return
      End If
      VisualizzazioneDaSdk("DOC_MAG_RIGHE", NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), "*", dtMappature.Rows(0), oInfoSalvataggio)
    Catch ex As Exception
      GestException(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Prints a barcode label for the document. The label text combines the object's extended
  ''' description with the number, series and date, and the barcode string comes from the SDK.
  ''' </summary>
  Public Overridable Sub DocMag_StampaBarcodeDaToolbar()
    Dim strBarcode As String = ""
    Dim oCleBoll As CLEVEBOLL = Nothing
    Dim strDescrizione As String = ""
    Dim strDescrOggetto As String = ""
    Dim colCodifica As ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
    Dim strErrore As String = ""
    Try
      oCleBoll = CType(Entity, CLEVEBOLL)
      If Not Me("DocMag_StampaBarcodeDaToolbar") Then
        Return
      End If
      If Not objSdk.TrovaCodInternaOggetto("DOC_MAG", NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), colCodifica) Then
        Return
      End If
      ' When the lookup succeeds but returns no entries, the description starts with an empty
      ' string.
      If colCodifica IsNot Nothing AndAlso colCodifica.Count > 0 Then
        strDescrOggetto = colCodifica(0).DescrizioneEstesa
      End If
      ' For number 15 with series "A", the text reads "<description> num. 15/A del " followed by
      ' the dd/MM/yyyy date. With a blank series it reads " num. 15 del ", with no slash.
      strDescrizione = strDescrOggetto & " num. " & NTSCInt(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_numdoc")) & IIf(NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")).Trim = "", "", "/" & NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")).Trim) & " del " & Format(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_datdoc"), "dd/MM/yyyy")
      ' IntegraStringaBarcode may change strDescrizione, since it gets both the entity and the
      ' text, and its failure stops printing.
      If Not IntegraStringaBarcode(oCleBoll, strDescrizione) Then
        Return
      End If
      ' When the SDK cannot build the barcode, its error text is shown through GestMessaggi and
      ' nothing is printed.
      If Not objSdk.CosruisciStringaPerBarcode_DocMag(NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), NTSCInt(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_anno")), NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie")), NTSCInt(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_numdoc")), strBarcode, strErrore) Then
        GestMessaggi("", True, strErrore)
        Return
      End If
      StampaBarcode(False, strBarcode, NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork")), strDescrizione)
    Catch ex As Exception
      GestException(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Deletes the document's archive entries. For types "L" and "J" it first calls the
  ''' passive-invoice link methods with False. The header-level keys are deleted before the
  ''' row-level keys.
  ''' </summary>
  Public Overridable Sub DocMag_Cancellazione(ByVal nomeFattElettrPass As String, ByVal idSdiFattElettrPass As String)
    Dim oInfoSalvataggio As ClsBusSalvataggio = Nothing
    Dim oCleBoll As CLEVEBOLL = Nothing
    Try
      oCleBoll = CType(Entity, CLEVEBOLL)
      If oCleBoll.dsShared Is Nothing OrElse oCleBoll.dsShared.Tables.Count = 0 OrElse oCleBoll.dsShared.Tables("TESTA").Rows.Count = 0 Then
        Return
      End If
      Dim strTipork As String = NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_tipork"))
      If strTipork = "L" Or strTipork = "J" Then
        ' The document link call is made only when a passive invoice name is supplied. Its failure
        ' aborts the whole deletion.
        If Not String.IsNullOrEmpty(nomeFattElettrPass) Then
          If Not ocldHhBusF.DocMag_LegameConFatturaElettrPassiva(False, "", 0, "", 0, nomeFattElettrPass, idSdiFattElettrPass, "") Then
            Return
          End If
        End If
        Dim strDitta As String = ""
        ' 1 January 1900 serves as the "no date" value, and the check below requires a later
        ' registration date.
        Dim dtDataReg As DateTime = #1/1/1900#
        Dim nNumReg As Integer = 0
        Dim strErrore As String = ""
        strDitta = NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("codditt"))
        dtDataReg = NTSCDate(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_datregef"))
        nNumReg = NTSCInt(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_numregef"))
        ' For example, with et_numregef 0, or a date that NTSCDate turns into the sentinel, the
        ' accounting lookup is skipped.
        If nNumReg > 0 And dtDataReg > NTSCDate("#1/1/1900#") Then
          Dim dtPrimaNota As DataTable = Nothing
          dtPrimaNota = ocldHhBusF.PrimaNota_InfoPrimaNota(strDitta, dtDataReg, nNumReg)
          ' The accounting-side link call runs only when PrimaNota_InfoPrimaNota returns no table
          ' or no rows for the company, date and number.
          If dtPrimaNota Is Nothing OrElse dtPrimaNota.Rows.Count = 0 Then
            If Not ocldHhBusF.PrimaNota_LegameConFatturaElettrPassiva(False, NTSCStr(oCleBoll.strDittaCorrente), dtDataReg, nNumReg, nomeFattElettrPass, idSdiFattElettrPass, strErrore) Then
              Return
            End If
          End If
        End If
      End If
      ' When deletion is not permitted, nothing is deleted. If the view module is enabled, a
      ' DELETE log entry records the read-only message and the document identifiers.
      If Not Me("DocMag_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
        If IsModuloVisualizzazioneAbilitato Then
          Dim strMessaggio As String = MSG_BF00_READONLY
          Dim nAnno As Short = CShort(NTSCInt(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_anno")))
          Dim strSerie As String = NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_serie"))
          ' The number is converted from its text form with CInt, so a non-numeric value raises an
          ' exception that GestException handles.
          Dim nNumdoc As Integer = CInt(NTSCStr(oCleBoll.dsShared.Tables("TESTA").Rows(0)("et_numdoc")))
          Dim strLog As String = String.Format("errore: {0} et_tipork: {1} et_anno: {2} et_serie: {3} et_numdoc: {4}", CStrSQL(NTSCStr(strMessaggio)), CStrSQL(strTipork), nAnno, CStrSQL(strSerie), nNumdoc)
          ScriviLog_Modulo_BF00("DocMag_Cancellazione", enumLogModuloOperazType.DELETE, strLog)
        End If
        Return
      End If
      If Not DocMag_CreaArrayValoriChiavi(False, oCleBoll.dsShared.Tables("TESTA"), oCleBoll.dsShared.Tables("CORPO"), oInfoSalvataggio) Then
        Return
      End If
      If Not CancellaDati("DOC_MAG", oInfoSalvataggio) Then
        Return
      End If
      ' The row keys are built with the second flag True and no mapping table, so they cover the
      ' document's rows instead of one selected row.
      If Not DocMagRighe_CreaArrayValoriChiavi(False, True, False, Nothing, oInfoSalvataggio) Then
        Return
      End If
      CancellaDati("DOC_MAG_RIGHE", oInfoSalvataggio)
    Catch ex As Exception
      GestException(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Restores archive rows after an edit is abandoned. For a new document it deletes every
  ''' row-level entry. Otherwise it removes only the entries of rows that were taken out.
  ''' </summary>
  Public Overridable Sub DocMag_Ripristino(ByVal bNew As Boolean)
    Dim oInfoSalvataggio As ClsBusSalvataggio = Nothing
    Dim oCleBoll As CLEVEBOLL = Nothing
    Try
      oCleBoll = CType(Entity, CLEVEBOLL)
      If Not Me("DocMag_Ripristino") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
        Return
      End If
      If bNew Then
        If Not DocMagRighe_CreaArrayValoriChiavi(False, True, bNew, Nothing, oInfoSalvataggio) Then
          Return
        End If
        If Not CancellaDati("DOC_MAG_RIGHE", oInfoSalvataggio) Then
          Return
        End If
      Else
        DocMagRighe_CancellazioneRigheRimosse()
      End If
    Catch ex As Exception
      GestException(ex)
    End Try
  End Sub

  ''' <summary>
  ''' Short overload: it passes empty strings for the attachment description, the attachment name
  ''' and the internal protocol number to the full overload and returns its result.
  ''' </summary>
  Public Overridable Function DocMag_Salvataggio(bArchiviazioneMassiva As Boolean,
                          strBarcodeGenerico As String, bBarcordeMantieniFile As Boolean,
                          nomeFattElettrPass As String, idSdiFattElettrPass As String,
                          ByRef strErrore As String) As Boolean


    Dim descrizioneDocumentoAllegato As String = ""
    Dim nomeDocumentoAllegato As String = ""
    Dim strNumeroProtocolloInterno As String = ""
    Return DocMag_Salvataggio(bArchiviazioneMassiva, strBarcodeGenerico, descrizioneDocumentoAllegato, nomeDocumentoAllegato, strNumeroProtocolloInterno, bBarcordeMantieniFile, nomeFattElettrPass, idSdiFattElettrPass, strErrore)
  End Function

End Class

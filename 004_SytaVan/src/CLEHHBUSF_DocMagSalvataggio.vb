' Saves the archive-side data of the warehouse document held in the entity's shared dataset and
' keeps its per-row archive links in step with the database. DocMag_Salvataggio is the entry
' point. It checks the module gates, builds the key values from TESTA and CORPO, and may link an
' incoming electronic invoice and its accounting entries. It then runs, in order, row cleanup,
' header and row updates, automatic archiving, late association, generic-barcode archiving, the
' optional manual-archive prompt and automatic filing. DocMagRighe_GetRigheConDocAssociati splits
' archived rows into those still in the database and those removed, which
' DocMagRighe_CancellazioneRigheRimosse then deletes. BusFCalledBySalva and the SDK's
' document/folder check switch are set during the save and reset in its Finally block.
Imports System.Web
Imports Lanveren.BusinessFile.Utility
Imports Lanveren.BusinessFile.IntegrazioneSdk
Imports Lanveren.BusinessFile.Framework
Imports enumTipoArchRighe = Lanveren.BusinessFile.Utility.ClsArchiviazioneSdk.enumTipoArchRighe
Imports enumModeApertura = Lanveren.BusinessFile.Utility.ClsVisualizzazioneSdk.enumModeApertura
Imports Lanveren.BusinessFile.GestoreBF
Imports MO = Lanveren.BusinessObject.GestoreFramework
Imports Lanveren.BusinessObject.Utilities
Imports Lanveren.BusinessObject.Utilities.Utility
Imports Lanveren.BusinessFile.Framework.FinderBF
Imports System.IO
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports Ambiente = Lanveren.BusinessFile.Utility.DatiRootAccessoBus.Utenza.Ambiente
Imports TipoSincro = Lanveren.BusinessObject.GestoreFramework.ClsEsportazioneBusinessFile.TipoSincroBusinessFile
Imports NTSDataReader
Imports Lanveren.BusinessFile.Framework.Utilities

Imports Lanveren.Sdk.NTSServicesCaller
Imports Lanveren.Sdk.IntegrazioneSdk
Imports Lanveren.BusinessFile.Framework.ArchiviazioneDeclarative

Imports Lanveren.BusinessObject
Partial Public Class CLEHHBUSF
    Inherits CLE__BASN
    ''' <summary>
    ''' Error text put into strErrore and logged by the save when IsModuloVisualizzazioneAbilitato
    ''' is true; it says database writes are not allowed in that state.
    ''' </summary>
    Public Const MSG_BF00_READONLY As String = "Il modulo BF00 è attivo, pertanto non è possibile effettuare operazioni di scrittura nel database di Business File"

#Region "GESTIONE DOCUMENTO MAGAZZINO"

    ''' <summary>
    ''' Memorizza i dati relativi al documento di magazzino
    ''' </summary>
    Public Overridable Function DocMag_Salvataggio(ByVal bArchiviazioneMassiva As Boolean, ByVal strBarcodeGenerico As String, ByVal strBarcodeGenerico2 As String, ByVal strBarcodeGenerico3 As String, ByVal strBarcodeGenerico4 As String, ByVal bBarcordeMantieniFile As Boolean, ByVal nomeFattElettrPass As String, ByVal idSdiFattElettrPass As String, ByRef strErrore As String) As Boolean
        ' Stays Nothing and is handed as such to DocMag_FascicolazioneAutomatica near the end of
        ' the save.
        Dim oBusSalvataggio_Fascicolazione As ClsBusSalvataggio = Nothing
        ' Filled only for a new document in the bundle branch, each with one mm_numdoc entry, and
        ' passed together to AggiornamentoMassivoValoriBusSalvataggioDoc.
        Dim ListCampiValore_Chiavi As New Dictionary(Of String, Object)
        Dim ListCampiValore_NoChiavi As New Dictionary(Of String, Object)

        ' Starts True and is recomputed only inside the bundle branch, so outside it
        ' DocMagRighe_AggiornamentoDatiFascicolo still runs at the end of the save.
        Dim bArchivioRighe As Boolean = True
        ' Table name that ChekArchiviazioneRighe uses, together with the document type, to decide
        ' row-level archiving.
        Dim strTabella As String = "bsveboll"

        ' Any exception is passed to GestException and the method then reaches the final Return
        ' False; the Finally block resets the save flags on every exit path.
        Try
            'aggiungo la property che mi consente di capire che il bus è chiamato dal salva e non dal bottone di apertura...è interamente gestito da codice quindi devo sempre passare il valore false
            BusFCalledBySalva = True

            'controllo se il modulo business è attivo
            If Me.IsModuloIntegrazioneAbilitatoArchivAutomatica = False Then
                ' Returns before any work is done; the Finally block still runs.
                strErrore = "Modulo integrazione con Business non attivo"
                Return False
            End If

            'Controllo applicativo archiviazione automatica bundle 94-96
            Dim bModuloBundle94_96 As Boolean = (IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive)

            ' Document/folder checks in the SDK stay off for the whole save and are switched back
            ' on in Finally.
            objSdk.SetDisabilitaControlliDocFascicoli(True)

            Dim Ent As CLEVEBOLL = CType(Me.Entity, CLEVEBOLL)
            ' A missing dataset, an empty table set or a TESTA table with no rows ends the save
            ' with False and no error text.
            If Ent.dsShared Is Nothing OrElse Ent.dsShared.Tables.Count = 0 OrElse Ent.dsShared.Tables("TESTA").Rows.Count = 0 Then
                Return False
            End If

            'Creo l'array con i valori delle chiavi 
            Dim oBusSalvataggio As ClsBusSalvataggio = Nothing
            ' oBusSalvataggio built here is reused by AggiornaDati,
            ' DocMag_ArchiviazioneAutomatica, the barcode archiving and InserimentoDaSdk, so a
            ' failure to build it stops the save before anything is written.
            If Me.DocMag_CreaArrayValoriChiavi(False, Ent.dsShared.Tables("TESTA"), Ent.dsShared.Tables("CORPO"), oBusSalvataggio) = False Then
                Return False
            End If

            'In caso di salvataggio, la tabella TESTA contiene una sola riga. Per tale motivo estraggo solo il valore della prima riga
            Dim strTipoRK As String = NTSCStr(Ent.dsShared.Tables("TESTA").Rows(0)("et_tipork"))
            Dim intAnnoRK As Int16 = NTSCInt(Ent.dsShared.Tables("TESTA").Rows(0)("et_anno"))
            Dim strSerieRK As String = NTSCStr(Ent.dsShared.Tables("TESTA").Rows(0)("et_serie"))
            Dim intNumeroRK As Integer = NTSCStr(Ent.dsShared.Tables("TESTA").Rows(0)("et_numdoc"))
            ' Company code used for the ocldHhBusF lookups below; two prima nota calls read it
            ' from the entity cast to CLE__BASN instead.
            Dim strDittaCorrente As String = CLN__STD.NTSCStr(Ent.dsShared.Tables("TESTA").Rows(0)("codditt"))

            'GESTIONE NO INTERFACE

            'QPREVIDOC 
            If Me.IsModuloVisualizzazioneAbilitato Then
                ' The save is refused before any write: the attempt is logged and False is
                ' returned.
                strErrore = MSG_BF00_READONLY
                Dim strInfoLog_QPREVIDOC As String = String.Format("errore: {0} et_tipork: {1} et_anno: {2} et_serie: {3} et_numdoc: {4}", CStrSQL(NTSCStr(strErrore)), CStrSQL(strTipoRK), intAnnoRK, CStrSQL(strSerieRK), intNumeroRK)
                ' New documents are logged as INSERT and existing ones as UPDATE.
                Dim enumOperat As enumLogModuloOperazType = IIf(Ent.bNew = True, enumLogModuloOperazType.INSERT, enumLogModuloOperazType.UPDATE)
                ScriviLog_Modulo_BF00("DocMag_Salvataggio", enumOperat, strInfoLog_QPREVIDOC)
                Return False
            End If

            ' Document-linking and row-level work below runs only when archiving for
            ' non-interactive operations is enabled.
            If bModuloBundle94_96 = True Then
                Dim dtInfoDoc As DataTable
                Dim datRegEconomico As DateTime
                Dim numRegEconomico As Integer
                Dim ErrMsg As String

                If Ent.bNew = True Then
                    ' The key set receives the document number from
                    ' DocMag_Ordini_Testa_GetCampoNumero, while the non-key set receives
                    ' IdArchRighePerDocNuovi under the same field name; a failed mass update stops
                    ' the save.
                    ListCampiValore_Chiavi.Add("mm_numdoc", Me.DocMag_Ordini_Testa_GetCampoNumero(CType(Ent.dsShared.Tables("TESTA").Rows(0), DataRow)))
                    ListCampiValore_NoChiavi.Add("mm_numdoc", IdArchRighePerDocNuovi)
                    If AggiornamentoMassivoValoriBusSalvataggioDoc(ListCampiValore_Chiavi, ListCampiValore_NoChiavi) = False Then
                        Return False
                    End If
                End If

                ' Invoice and accounting linking runs only for document types "L" and "J".
                If strTipoRK = "L" Or strTipoRK = "J" Then
                    ' The document is linked to the incoming electronic invoice only when a name
                    ' is supplied; a failed link ends the save with strErrore set.
                    If Not String.IsNullOrEmpty(nomeFattElettrPass) Then
                        If Not ocldHhBusF.DocMag_LegameConFatturaElettrPassiva(True, strTipoRK, intAnnoRK, strSerieRK, intNumeroRK, nomeFattElettrPass, idSdiFattElettrPass, strErrore) Then
                            Return False
                        End If
                    End If

                    dtInfoDoc = Nothing
                    ' 1/1/1900 and 0 act as "no accounting registration" markers for the test
                    ' below.
                    datRegEconomico = #1/1/1900#
                    numRegEconomico = 0
                    ErrMsg = ""

                    ' Header is reread from the database to get the accounting registration date
                    ' and number.
                    dtInfoDoc = ocldHhBusF.DocMag_GetTesta(strDittaCorrente, strTipoRK, intAnnoRK, strSerieRK, intNumeroRK)
                    If Not dtInfoDoc Is Nothing Then
                        If dtInfoDoc.Rows.Count > 0 Then
                            datRegEconomico = CLN__STD.NTSCDate(dtInfoDoc.Rows(0).Item("tm_datregef"))
                            numRegEconomico = CLN__STD.NTSCInt(dtInfoDoc.Rows(0).Item("tm_numregef"))

                            ' Both parts are required: a number of 0 or the 1/1/1900 marker date
                            ' skips all accounting linking.
                            If numRegEconomico > 0 And datRegEconomico > CLN__STD.NTSCDate("#1/1/1900#") Then

                                Dim dtPrimaNota As DataTable = Nothing
                                dtPrimaNota = ocldHhBusF.PrimaNota_InfoPrimaNota(strDittaCorrente, datRegEconomico, numRegEconomico)
                                If dtPrimaNota IsNot Nothing AndAlso dtPrimaNota.Rows.Count > 0 Then
                                    ' Only the prima nota link can stop the save; its message goes
                                    ' to ErrMsg, not strErrore.
                                    If Not ocldHhBusF.PrimaNota_LegameConFatturaElettrPassiva(True, NTSCStr(CType(Ent, CLE__BASN).strDittaCorrente), datRegEconomico, numRegEconomico, nomeFattElettrPass, idSdiFattElettrPass, ErrMsg) Then
                                        Return False
                                    End If

                                    Dim dtRegIva As DataTable = Nothing
                                    Dim dtPrimaNotaCont As DataTable = Nothing
                                    dtPrimaNotaCont = ocldHhBusF.PrimaNota_GetInfoContabByPrimaNota(strDittaCorrente, datRegEconomico, numRegEconomico)
                                    If dtPrimaNotaCont IsNot Nothing AndAlso dtPrimaNotaCont.Rows.Count > 0 Then
                                        ' The competence year is taken from the first accounting
                                        ' row; the call's result does not affect the save.
                                        ocldHhBusF.Prinot_SetDatiRegContByPrinot(strDittaCorrente, datRegEconomico, numRegEconomico, NTSCInt(dtPrimaNotaCont.Rows(0).Item("pn_escomp")), nomeFattElettrPass, idSdiFattElettrPass, ErrMsg)
                                    End If

                                    ' Defaults "0" and a single space; with "0" the numeric test
                                    ' below stays false, so no VAT data is written.
                                    Dim strNumMovIvaPadre As String = "0"
                                    Dim strNumRegIvaPadre As String = " "
                                    If PrimaNota_CercaInfoRegistro(NTSCStr(CType(Ent, CLE__BASN).strDittaCorrente), datRegEconomico, numRegEconomico, strNumMovIvaPadre, strNumRegIvaPadre) = True Then
                                        dtRegIva = ocldHhBusF.PrimaNota_GetInfoRegIvaByPrimaNota(strDittaCorrente, datRegEconomico, numRegEconomico, strNumRegIvaPadre, NTSCInt(strNumMovIvaPadre))
                                        ' Needs both VAT rows and a movement number above 0;
                                        ' register type, number, protocol and VAT competence date
                                        ' are copied from the first row.
                                        If (dtRegIva IsNot Nothing AndAlso dtRegIva.Rows.Count > 0) And strNumMovIvaPadre > 0 Then
                                            ocldHhBusF.Prinot_SetDatiRegIvaByMovIva(strDittaCorrente, datRegEconomico, numRegEconomico, NTSCStr(dtRegIva.Rows(0).Item("mi_tregiva")), NTSCInt(dtRegIva.Rows(0).Item("mi_nregiva")), NTSCInt(dtRegIva.Rows(0).Item("mi_numpro")), NTSCStr(dtRegIva.Rows(0).Item("mi_alfpro")), NTSCDate(dtRegIva.Rows(0).Item("mi_dtcomiva")), nomeFattElettrPass, idSdiFattElettrPass, ErrMsg)
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    End If

                End If

                'GESTIONE EVASIONE RIGHE
                bArchivioRighe = Me.ChekArchiviazioneRighe(strTabella, strTipoRK)
                ' When row archiving applies, rows no longer in the document are removed from the
                ' archive before any update.
                If bArchivioRighe = True Then
                    'Gestione evasione righe, EVENTO CANCELLAZIONE RIGHE RIMOSSE DAL DOC STESSO
                    Me.DocMagRighe_CancellazioneRigheRimosse()
                End If

                'ESEGUO PRIORITARIAMENTE IL SALVATAGGIO DEI DATI DEL DOCUMENTO DI MAGAZZINO IN MODO DA AVERE LE INFO SUL DOC SEMPRE IN BS
                If Ent.bNew = False Then
                    ' Only existing documents are updated here; new ones went through the mass
                    ' update of mm_numdoc above.
                    Me.AggiornaDati("DOC_MAG", oBusSalvataggio)
                End If

                If bArchivioRighe = True Then
                    ' Row data are updated after the header so they refer to the stored document.
                    Me.DocMagRighe_AggiornamentoDati()
                End If
            End If

            ' This module forces the bundle flag on for the automatic archiving call even when the
            ' branch above was skipped, and suppresses its licence message until Finally resets
            ' it.
            If IsModuloBF_94_96_Abilitato = True Then
                bModuloBundle94_96 = True
                Me.NoMessLicenzaArchAutomBundle_94_96(True)
            End If

            'GESTIONE EVENTI NORMALI
            Dim enumResult As enumArchAutoResultType = enumArchAutoResultType.NoArchAuto
            Dim bEseguitaArchiviazioneAuto As Boolean = Me.DocMag_ArchiviazioneAutomatica(oBusSalvataggio, bArchiviazioneMassiva, strErrore, bModuloBundle94_96, enumResult)
            If bEseguitaArchiviazioneAuto = False Then
                ' NoArchAuto fails the save only in mass archiving; interactively the save goes
                ' on. NoArchAutoLicenzaUtente always fails, showing strErrore only interactively.
                ' Any other result continues.
                Select Case enumResult
                    Case enumArchAutoResultType.NoArchAuto
                        If bArchiviazioneMassiva = True Then
                            Return False
                        End If
                    Case enumArchAutoResultType.NoArchAutoLicenzaUtente
                        If bArchiviazioneMassiva = False Then
                            GestMessaggi("MSG_EXCLAMATION", False, strErrore)
                        End If
                        Return False
                End Select
            End If

            'Gestione associazione tardiva a documenti di prima nota
            Dim bAssociato As Boolean
            ' Separate container for late association; its ListaInfoSalvataggio is filled with
            ' year and number passed as strings, and a False result stops the save.
            Dim oBusSalvataggio_AggiornamentoTardivo As New ClsBusSalvataggio
            With oBusSalvataggio_AggiornamentoTardivo
                bAssociato = Me.DocMag_CreaArrayValoriChiavi_PerAssociazioneTardiva_FattElettrPass(.ListaInfoSalvataggio, strDittaCorrente, nomeFattElettrPass, idSdiFattElettrPass, strTipoRK, CStr(intAnnoRK), strSerieRK, CStr(intNumeroRK))
            End With
            If bAssociato = False Then
                Return False
            End If
            ' Runs after automatic archiving so that files just archived can be associated with
            ' prima nota documents.
            Me.AssociazioneTardiva("DOC_MAG", oBusSalvataggio_AggiornamentoTardivo)

            'ARCHIVIAZIONE CON BARCODE GENERICI
            If strBarcodeGenerico.Trim <> "" Then Me.ArchiviazioneTramiteBarcodeGenerici(True, bBarcordeMantieniFile, strBarcodeGenerico, "DOC_MAG", strTipoRK, strSerieRK, "*", oBusSalvataggio)
            ' Each of the four generic barcodes is archived independently and only when not blank
            ' after trimming.
            If strBarcodeGenerico2.Trim <> "" Then Me.ArchiviazioneTramiteBarcodeGenerici(True, bBarcordeMantieniFile, strBarcodeGenerico2, "DOC_MAG", strTipoRK, strSerieRK, "*", oBusSalvataggio)
            If strBarcodeGenerico3.Trim <> "" Then Me.ArchiviazioneTramiteBarcodeGenerici(True, bBarcordeMantieniFile, strBarcodeGenerico3, "DOC_MAG", strTipoRK, strSerieRK, "*", oBusSalvataggio)
            If strBarcodeGenerico4.Trim <> "" Then Me.ArchiviazioneTramiteBarcodeGenerici(True, bBarcordeMantieniFile, strBarcodeGenerico4, "DOC_MAG", strTipoRK, strSerieRK, "*", oBusSalvataggio)

            'chiedo all'utente se vuole archiviare files del nuovo DDT appena creato
            If Ent.bNew = True AndAlso Me.VisualizzaMsgArchManualeDopoNuovo("BSVEBOLL", strTipoRK) = True Then
                Dim rtn As String
                rtn = GestMessaggi("MSG_YESNO", False, "Si desidera archiviare files da associare al documento appena creato?").RetValue
                ' Any answer other than "YES" skips manual archiving; a failed InserimentoDaSdk
                ' ends the save with False.
                If rtn = "YES" Then
                    Dim bInterfaceUser As Boolean = True
                    If InserimentoDaSdk("DOC_MAG", strTipoRK, strSerieRK, "*", Nothing, bInterfaceUser, oBusSalvataggio) = False Then
                        Return False
                    End If
                End If
            End If


            'GESTIONE FASCICOLAZIONE AUTOMATICA
            Me.DocMag_FascicolazioneAutomatica(strTipoRK, strSerieRK, False, oBusSalvataggio_Fascicolazione, False)
            ' Row-level filing follows document filing so rows can be placed in the folders just
            ' created.
            If bArchivioRighe = True Then
                Me.DocMagRighe_AggiornamentoDatiFascicolo()
            End If
            ' True when at least one generic barcode was given; for example, only
            ' strBarcodeGenerico3 filled gives True.
            bBarcodeGenericoInserito = (strBarcodeGenerico.Trim <> "" Or strBarcodeGenerico2.Trim <> "" Or strBarcodeGenerico3.Trim <> "" Or strBarcodeGenerico4.Trim <> "")

            'stabilisce se posso messaggiare nel caso in ui non ci sia barcode stampato e inserito nei place holder
            If bArchiviazioneMassiva = False AndAlso Ent.bNew = True AndAlso
                bControlloBarcodeStampato_BNVEBOLL AndAlso
                Not _frmChiamante Is Nothing AndAlso
                _frmChiamante.Name = "FRMVEBOLL" AndAlso
                ArchiviazioneBarcodePossibile("DOC_MAG", strTipoRK, strSerieRK, "*", False) Then

                ' Warns when neither a printed barcode nor a generic one exists, then clears both
                ' flags so the next save starts fresh.
                If bBarcodeStampato = False AndAlso bBarcodeGenericoInserito = False Then
                    Me.GestMessaggi("MSG_EXCLAMATION", False, MsgBarcodeNonStampato)
                End If

                'lo aimposto a false altrimenti mi messaggia senza senso
                bBarcodeStampato = False
                bBarcodeGenericoInserito = False
            End If

            ' Reached only when no step failed or threw.
            Return True
        Catch ex As Exception
            ' After handling, execution falls through Finally to the final Return False.
            Me.GestException(ex)
        Finally
            ' Guarded because objSdk may be Nothing when the failure happened early.
            If objSdk IsNot Nothing Then objSdk.SetDisabilitaControlliDocFascicoli(False)
            BusFCalledBySalva = False
            'ad uso esclusivo per l'archiviazione automatica righe positiva
            NoMessLicenzaArchAutomBundle_94_96(False)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' verifica se gli eventi busineas file gestiti sul documento sono eseguibili
    ''' </summary>
    Public Overridable Function DocMag_TestEventiBusinessFilePossibili(ByVal bPermettiAncheInNuovoDoc As Boolean, bArchRiga As Boolean) As Boolean
        Dim ent As CLEVEBOLL = Nothing

        Try

            ' Test_BusinessFile must pass before any other check.
            If Me.Test_BusinessFile() = False Then
                Return False
            End If

            ent = CType(Me.Entity, CLEVEBOLL)
            ' A new document blocks the operation unless bPermettiAncheInNuovoDoc is True or the
            ' call is for row archiving; for example, StampaBarcode passes bArchRiga True, so a
            ' new document is not blocked here.
            If bPermettiAncheInNuovoDoc = False AndAlso ent.bNew = True And bArchRiga = False Then
                GestMessaggi(String.Empty, False, "Prima di effettuare l'operazione occorre salvare il documento corrente")
                Return False
            End If


            Return True
        Catch ex As System.Exception
            Me.GestException(ex)
        End Try

    End Function

#End Region

#Region "GESTIONE DOCUMENTO RIGHE"

    ''' <summary>
    ''' Ritorna 2 DataTable contenenti: 
    ''' - Righe presenti a DB e inserite anche in BF
    ''' - Righe eliminate a DB 
    ''' </summary>
    Public Overridable Function DocMagRighe_GetRigheConDocAssociati(ByRef dtRighePresenti As DataTable, ByRef dtRigheEliminate As DataTable) As Boolean
        Dim objBusSalvataggio As ClsBusSalvataggio = Nothing
        Dim ent As CLEVEBOLL = Nothing
        Dim dt_DaElaborare As New DataTable
        Dim Campi() As String = Nothing
        Dim dtRighe_UniqueDaElaborare As New DataTable
        Dim DrsSel() As DataRow = Nothing
        Dim dt As DataTable = Nothing

        Try
            ' Outputs start as Nothing, so every early return leaves them Nothing; callers test
            ' for that before use.
            dtRighePresenti = Nothing
            dtRigheEliminate = Nothing

            ent = CType(Entity, CLEVEBOLL)

            'controlli
            If Not Me("DocMagRighe_GetRigheConDocAssociati") Or Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Return False

            'estraggo le righe uniche presenti con documento associato
            If Me.DocMagRighe_CreaArrayValoriChiavi(True, True, False, Nothing, objBusSalvataggio) = False Then Return False
            ' Finds the DOC_MAG_RIGHE entries already in the archive for this document's keys.
            If Me.RicercaBusSalvataggioDoc(True, "DOC_MAG_RIGHE", objBusSalvataggio, dt_DaElaborare) = False Then Return False
            ' No archived rows means nothing to compare; True is returned with both outputs still
            ' Nothing.
            If dt_DaElaborare Is Nothing OrElse dt_DaElaborare.Rows.Count = 0 Then Return True

            'estraggo le righe complete a db
            dt = ocldHhBusF.DocMag_GetRighe(NTSCStr(ent.dsShared.Tables("TESTA").Rows(0).Item("codditt")),
                                            NTSCStr(ent.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")),
                                            NTSCInt(ent.dsShared.Tables("TESTA").Rows(0).Item("et_anno")),
                                            NTSCStr(ent.dsShared.Tables("TESTA").Rows(0).Item("et_serie")),
                                            DocMag_Ordini_Testa_GetCampoNumero(CType(ent.dsShared.Tables("TESTA").Rows(0), DataRow)))

            ' With no rows in the database, True is returned with both outputs Nothing, so
            ' CancellazioneRigheRimosse deletes nothing.
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return True

            ' Distinct on the five row-key fields collapses several archive entries for the same
            ' row into one.
            ReDim Campi(4)
            Campi(0) = "mm_tipork"
            Campi(1) = "mm_anno"
            Campi(2) = "mm_serie"
            Campi(3) = "mm_numdoc"
            Campi(4) = "mm_riga"
            dtRighe_UniqueDaElaborare = GetDistinctDataTable(dt_DaElaborare, Campi)

            dtRighePresenti = New DataTable : dtRigheEliminate = New DataTable
            ' Present rows keep the database schema and removed rows keep the archive schema,
            ' since each is copied from its own source.
            dtRighePresenti = dt.Clone
            dtRigheEliminate = dtRighe_UniqueDaElaborare.Clone
            For Each dr As DataRow In dtRighe_UniqueDaElaborare.Rows
                ' Matching uses mm_riga alone because dt already holds only this document's rows;
                ' for example, archived rows 1, 2, 3 against database rows 1, 3 yield row 2 as
                ' removed and rows 1 and 3 as present.
                DrsSel = dt.Select("mm_riga=" & NTSCInt(dr("mm_riga")))
                If DrsSel Is Nothing OrElse DrsSel.Length = 0 Then
                    dtRigheEliminate.ImportRow(dr)
                Else
                    ' Only the first matching database row is copied.
                    dtRighePresenti.ImportRow(DrsSel(0))
                End If
            Next dr

            Return True
        Catch ex As System.Exception
            Me.GestException(ex)
        End Try
    End Function


    ''' <summary>
    ''' Cancello tutte le informazioni nel caso in cui non ci sia piu' la corrispondenza a DB
    ''' </summary>
    Public Overridable Function DocMagRighe_CancellazioneRigheRimosse() As Boolean
        Dim objBusSalvataggio As ClsBusSalvataggio = Nothing
        Dim objInfoSalvataggio As ClsInfoSalvataggio = Nothing

        Dim dt_New As DataTable = Nothing
        Dim dt_Del As DataTable = Nothing

        Try
            'controlli
            If Not Me("DocMagRighe_CancellazioneRigheRimosse") Or Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Return False
            'ricerco gli eliminati a db
            If Me.DocMagRighe_GetRigheConDocAssociati(dt_New, dt_Del) = False Then Return False


            ' dt_Del is Nothing when the lookup returned early, and the loop is skipped.
            If Not dt_Del Is Nothing Then
                For Each dr As DataRow In dt_Del.Rows

                    ' Each removed row gets its own container with one principal movmag entry, so
                    ' CancellaDati handles one row per call.
                    objBusSalvataggio = New ClsBusSalvataggio
                    objBusSalvataggio.ListaInfoSalvataggio = New List(Of ClsInfoSalvataggio)
                    objInfoSalvataggio = New ClsInfoSalvataggio

                    'testata
                    objInfoSalvataggio.bPrincipale = True
                    objInfoSalvataggio.TabellaGestionale = "movmag"
                    objInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
                    ' Keys are the current database name plus company, type, year, series, number
                    ' and row from the archive row, all stored as strings.
                    objInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
                    objInfoSalvataggio.ListCampiValore.Add("codditt", NTSCStr(dr.Item("codditt")))
                    objInfoSalvataggio.ListCampiValore.Add("mm_tipork", NTSCStr(dr.Item("mm_tipork")))
                    objInfoSalvataggio.ListCampiValore.Add("mm_anno", NTSCStr(dr.Item("mm_anno")))
                    objInfoSalvataggio.ListCampiValore.Add("mm_serie", NTSCStr(dr.Item("mm_serie")))
                    objInfoSalvataggio.ListCampiValore.Add("mm_numdoc", NTSCStr(dr.Item("mm_numdoc")))
                    objInfoSalvataggio.ListCampiValore.Add("mm_riga", NTSCStr(dr.Item("mm_riga")))

                    objBusSalvataggio.ListaInfoSalvataggio.Add(objInfoSalvataggio)

                    'effettua cancellazione per riga vecchia
                    Me.CancellaDati("DOC_MAG_RIGHE", objBusSalvataggio)

                Next
            End If

            Return True
        Catch ex As System.Exception
            Me.GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Stampa il barcode relativo ai dati che il cursore si trova a pointare passando dalla toolbar
    ''' </summary>
    ''' <param name="drRigaSelezionata"></param>
    Public Overridable Sub DocMagRighe_StampaBarcodeDaToolbar(ByVal drRigaSelezionata As System.Data.DataRow)
        Dim strBarcode As String = ""
        Dim ent As CLEVEBOLL = Nothing
        Dim strDescrizione As String = ""
        Dim strNomeDoc As String = ""
        Dim ColOggetti As Lanveren.BusinessObject.GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
        Dim strErr As String = ""
        Dim dt As DataTable = Nothing

        Try
            ent = CType(Me.Entity, CLEVEBOLL)

            ' Permission check comes first; then business-file availability, with row mode so a
            ' new document is not blocked.
            If Not Me("DocMagRighe_StampaBarcodeDaToolbar") Then Exit Sub
            If DocMag_TestEventiBusinessFilePossibili(False, True) = False Then Exit Sub
            ' dt is built from the selected row with the ec_ and mm_ prefixes and supplies the row
            ' number used below.
            If Me.GetDatatablePerMappature(drRigaSelezionata, dt, "ec_", "mm_", enumProvenienzaGetDtMappature.DOC_MAG) = False Then Exit Sub

            ' The document name comes from the first codification entry for DOC_MAG_RIGHE and this
            ' type; with none found it stays empty.
            If objSdk.TrovaCodInternaOggetto("DOC_MAG_RIGHE", NTSCStr(ent.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), ColOggetti) = False Then Exit Sub
            If Not ColOggetti Is Nothing Then
                If ColOggetti.Count > 0 Then
                    strNomeDoc = ColOggetti.Item(0).DescrizioneEstesa
                End If
            End If

            ' Gives "<name> num. 15/A Riga3 del <date>" for number 15, series "A" and row 3, with
            ' the date in dd/MM/yyyy; a blank series drops the "/A" part.
            strDescrizione = strNomeDoc & " num. " & NTSCInt(ent.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")) &
                             IIf(NTSCStr(ent.dsShared.Tables("TESTA").Rows(0).Item("et_serie")).Trim = "", "", "/" & NTSCStr(ent.dsShared.Tables("TESTA").Rows(0).Item("et_serie")).Trim) &
                             " Riga" & NTSCStr(dt.Rows(0).Item("mm_riga")) & " del " & Format(ent.dsShared.Tables("TESTA").Rows(0).Item("et_datdoc"), "dd/MM/yyyy")

            ' IntegraStringaBarcode may extend the description; False cancels the print.
            If Me.IntegraStringaBarcode(ent, strDescrizione) = False Then Exit Sub

            'Recupero il Barcode.
            If objSdk.CosruisciStringaPerBarcode_DocMagRighe(NTSCStr(ent.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCInt(ent.dsShared.Tables("TESTA").Rows(0).Item("et_anno")), NTSCStr(ent.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), NTSCInt(ent.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")), NTSCInt(dt.Rows(0).Item("mm_riga")), strBarcode, strErr) = False Then
                GestMessaggi("", True, strErr)
                Exit Sub
            End If

            ' Printed with the document type and the description built above.
            StampaBarcode(False, strBarcode, NTSCStr(ent.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), strDescrizione)
        Catch ex As System.Exception
            Me.GestException(ex)
        End Try


    End Sub

#End Region

#Region "Funzioni ereditate dalla classe padre"

    ''' <summary>
    ''' Runs automatic filing for each database row of the document, one fresh ClsBusSalvataggio per
    ''' row; the first failing row returns False and later rows are not processed.
    ''' </summary>
    Public Overridable Function DocMagRighe_AggiornamentoDatiFascicolo() As Boolean
        Dim ent As CLEVEBOLL = Nothing
        Dim dt As DataTable = Nothing

        Try
            Dim dtMod As DataTable = Nothing
            ent = CType(Me.Entity, CLEVEBOLL)
            ' Permission and non-interactive archiving are both required.
            If Not Me("DocMagRighe_AggiornamentoDatiFascicolo") Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False

            dt = ocldHhBusF.DocMag_GetRighe(NTSCStr(ent.dsShared.Tables("TESTA").Rows(0).Item("codditt")), NTSCStr(ent.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), NTSCInt(ent.dsShared.Tables("TESTA").Rows(0).Item("et_anno")), NTSCStr(ent.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), DocMag_Ordini_Testa_GetCampoNumero(CType(ent.dsShared.Tables("TESTA").Rows(0), DataRow)))
            ' A document without database rows counts as success.
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return True

            If Not dt Is Nothing Then
                dtMod = New DataTable
                dtMod = dt.Clone
                For Each dr As DataRow In dt.Rows
                    Dim dtBusSalv As New ClsBusSalvataggio
                    dtMod.Clear()
                    dtMod.ImportRow(dr)

                    ' The row from the database is passed directly; a False result stops the loop.
                    If DocMagRighe_FascicolazioneAutomatica(dr, False, dtBusSalv, False) = False Then Return False

                Next
            End If
            Return True
        Catch ex As System.Exception
            Me.GestException(ex)
        End Try
    End Function

#End Region

End Class

' Links CRM offers to the document archive, using the entity's shared dataset (a TESTA header row
' and a CORPO row table), objSdk and helper routines of the base class. Toolbar entry points
' archive or view one offer row, view the whole offer, show the automatically built file for an
' offer or a row, and print a barcode. Non-interactive entry points refile after a version update,
' delete archived data when an offer is deleted, and clean up row data on restore. Most public
' methods first check the default indexer Me(name) with their own name, then a module flag or
' event test, and exit quietly when any of these says no. Document identity comes from TESTA row 0
' (et_tipork, et_serie, et_numdoc, et_vers, et_anno), and every call that takes a registro gets
' "*". Exceptions go to GestException and are never rethrown, so callers see False or a silent
' exit.
Imports Lanveren.BusinessObject
Imports Lanveren.BusinessObject.Framework
Imports Lanveren.BusinessObject.Utilities
Imports Lanveren.BusinessFile

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Procedure di utilità"

#Region "CRM"

    ''' <summary>
    ''' Toolbar action for one offer row. It refiles the row for real (bTemporaneo False) with
    ''' refusal messages enabled, and only then opens the resulting file under CRM_OFFERTE_RIG.
    ''' Nothing is shown unless Me(name), bVisualizzaTastoArchiviazione and the event test all pass.
    ''' </summary>
    Public Overridable Sub CRM_OfferteRighe_VisualizzaFascicoloAutomaticoDaToolbar(ByVal drRigaSelezionata As DataRow)
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Try
            If Not Me("CRM_OfferteRighe_VisualizzaFascicoloAutomaticoDaToolbar") Then
                Exit Sub
            End If
            If Not bVisualizzaTastoArchiviazione Then
                Exit Sub
            End If

            ' CRM_Offerte_TestEventiBusinessFilePossibili gets False in the two show-file paths
            ' and in the whole-offer view. It gets True in row archiving, row viewing and the
            ' non-interactive paths.
            If Not CRM_Offerte_TestEventiBusinessFilePossibili(False) Then
                Exit Sub
            End If

            ' The callee assigns informazioniFascicolazione through ByRef. The view call runs only
            ' after a True result, so it never receives keys from a filing that stopped partway.
            If Not CRM_OfferteRighe_FascicolazioneAutomatica(drRigaSelezionata, False, informazioniFascicolazione, True) Then
                Exit Sub
            End If

            VisualizzaFascicoloAutomatico("CRM_OFFERTE_RIG", informazioniFascicolazione)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the filing keys for one offer row and runs the SDK filing. The steps run in this
    ''' order: refuse unsaved rows, map the row, fill the key list for the main and the search
    ''' object, ask FascicolazioneAutomaticaPossibile, then execute. The first step that fails
    ''' returns False and skips the rest. Unlike CRM_Offerte_FascicolazioneAutomatica it checks no
    ''' module flag itself; both callers do that before calling. It reads TESTA row 0, so the offer
    ''' header must be loaded.
    ''' </summary>
    Public Overridable Function CRM_OfferteRighe_FascicolazioneAutomatica(ByVal drRigaSelezionata As DataRow, _
                                                                          ByVal bTemporaneo As Boolean, _
                                                                          ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, _
                                                                          ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Dim oCLECRGSOF As CLECRGSOF = Nothing
        Dim dtMappatureRigheTesta As DataTable = Nothing
        Dim informazioniFascicolazioneRicerca As Object = Nothing

        Try
            oCLECRGSOF = CType(Entity, CLECRGSOF)

            informazioniFascicolazione = New Utility.ClsBusSalvataggio
            informazioniFascicolazioneRicerca = New Utility.ClsBusSalvataggio

            ' A row whose RowState is Added has no saved key yet, so it is refused with a message
            ' asking to save first. The message is shown whatever bVisMsgFascicolazioneNonAmmessa
            ' says.
            If drRigaSelezionata.RowState = DataRowState.Added Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare ")
                Return False
            End If

            ' dtMappatureRigheTesta is filled through the parameter from the selected row, using
            ' the ec_/mo_ prefixes and the OFFERTE_CRM source. Both key builds below read from it.
            If Not GetDatatablePerMappature(drRigaSelezionata, dtMappatureRigheTesta, "ec_", "mo_", enumProvenienzaGetDtMappature.OFFERTE_CRM) Then
                Return False
            End If

            If Not CRM_OfferteRighe_CreaArrayValoriChiavi_Fascicolo(dtMappatureRigheTesta, informazioniFascicolazione) Then
                Return False
            End If

            ' After this assignment both variables refer to the same ClsBusSalvataggio, and the
            ' instance created for the search side above is dropped. The search variable is typed
            ' Object and is passed by reference into the next build and later into the execute
            ' call.
            informazioniFascicolazioneRicerca = informazioniFascicolazione
            If Not CRM_OfferteRighe_CreaArrayValoriChiavi_Fascicolo(dtMappatureRigheTesta, informazioniFascicolazioneRicerca) Then
                Return False
            End If

            ' The check uses object code CRM_OFFERTE_RIG with the header tipork and serie.
            ' bVisMsgFascicolazioneNonAmmessa is passed through: True from the row toolbar path,
            ' False from the version-update loop.
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, _
                                                     "CRM_OFFERTE_RIG", CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                     CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", _
                                                     bVisMsgFascicolazioneNonAmmessa) Then
                Return False
            End If

            ' Uses the row-specific execute below, which sends both the main and the search object
            ' to the SDK. The header path calls the base EseguiFascicolazioneAutomatica with one
            ' object only.
            If Not CRM_OfferteRighe_EseguiFascicolazioneAutomatica("CRM_OFFERTE_RIG", CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                                   CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", _
                                                                   bTemporaneo, informazioniFascicolazione, informazioniFascicolazioneRicerca) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Stamps the session identity (user name, database name, current ditta) and the object details
    ''' onto informazioniFascicolazione, then passes it and the search object to
    ''' objSdk.SDKFascicolazioneAutomatica. bTemporaneo is passed through unchanged; both paths in
    ''' this file that reach here pass False. The method is Overridable, so a subclass can replace
    ''' the whole SDK call.
    ''' </summary>
    Public Overridable Function CRM_OfferteRighe_EseguiFascicolazioneAutomatica(ByVal oggetto As String, ByVal tipoOggetto As String, ByVal serie As String, ByVal registro As String, _
                                                                                ByVal bTemporaneo As Boolean, _
                                                                                ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, _
                                                                                ByVal informazioniFascicolazioneRicerca As Utility.ClsBusSalvataggio) As Boolean
        Dim messErrore As String = ""
        Try
            If Not Me("CRM_OfferteRighe_EseguiFascicolazioneAutomatica") Then
                Return False
            End If

            informazioniFascicolazione.UtenteBUS = oApp.User.Nome
            informazioniFascicolazione.AziendaBus = CType(oApp.Db, CLA__DBAS).Nome
            informazioniFascicolazione.DittaBUS = Entity.strDittaCorrente

            ' The object code, tipo, serie and registro come from the caller, for example
            ' CRM_OFFERTE_RIG, the header et_tipork, et_serie and "*".
            informazioniFascicolazione.CodiceOggetto = oggetto
            informazioniFascicolazione.TipoOggetto = tipoOggetto
            informazioniFascicolazione.Serie = serie
            informazioniFascicolazione.Registro = registro

            ' When the SDK refuses, it fills messErrore; that text is shown and the method returns
            ' False. Exceptions raised by the SDK reach GestException instead.
            If Not objSdk.SDKFascicolazioneAutomatica(informazioniFascicolazione, informazioniFascicolazioneRicerca, bTemporaneo, messErrore) Then
                GestMessaggi("", True, messErrore)
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Non-interactive refiling of every row of offer numOfferta, version versOfferta. Rows are
    ''' loaded with CRM_OfferteRighe and filed one at a time with refusal messages suppressed. The
    ''' first row whose filing returns False ends the whole loop, so the rows after it are not filed
    ''' in that run.
    ''' </summary>
    Public Overridable Sub CRM_OfferteRighe_FascicolazioneAutomaticaAggiornamentoVersione(ByVal numOfferta As Integer, ByVal versOfferta As Integer, _
                                                                                          ByVal NumPreSalvataggioOffertaCRM As Integer, ByVal RevPreSalvataggioOffertaCRM As Integer)
        Dim dtOfferteRighe As DataTable = Nothing
        Dim dtOfferteRigheTemp As DataTable = Nothing
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me("CRM_OfferteRighe_FascicolazioneAutomaticaAggiornamentoVersione") Then
                Exit Sub
            End If

            ' This path is gated by the non-interactive module flag, not by
            ' bVisualizzaTastoArchiviazione, which the toolbar entry points check.
            If Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            If Not CRM_Offerte_TestEventiBusinessFilePossibili(True) Then
                Exit Sub
            End If

            Dim oCLECRGSOF As CLECRGSOF = CType(Entity, CLECRGSOF)
            ' CRM_OfferteRighe fills dtOfferteRighe through the parameter. A False result or a
            ' Nothing table means no row is filed.
            If Not CRM_OfferteRighe(numOfferta, versOfferta, dtOfferteRighe) Then
                Exit Sub
            End If
            If Not dtOfferteRighe Is Nothing Then
                dtOfferteRigheTemp = New DataTable
                dtOfferteRigheTemp = dtOfferteRighe.Clone
                For Each drOfferteRighe As DataRow In dtOfferteRighe.Rows
                    dtOfferteRigheTemp.Clear()
                    dtOfferteRigheTemp.ImportRow(drOfferteRighe)
                    ' The same informazioniFascicolazione variable is reused for every row. The
                    ' callee assigns a new instance on each call, so no keys carry over from one
                    ' row to the next.
                    If Not CRM_OfferteRighe_FascicolazioneAutomatica(drOfferteRighe, False, informazioniFascicolazione, False) Then
                        Exit Sub
                    End If
                Next
            End If
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Toolbar archiving of one offer row. It maps the selected row, builds the key list from the
    ''' mapping plus header et_numdoc and et_vers, and hands the first mapping row and the keys to
    ''' InserimentoDaSdk under CRM_OFFERTE_RIG. Entity is cast before the guards run, so it must be
    ''' a CLECRGSOF even when the action ends up skipped.
    ''' </summary>
    Public Overridable Sub CRM_OfferteRighe_ArchiviazioneDaToolbar(ByVal drRigaSelezionata As DataRow)
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Dim oCLECRGSOF As CLECRGSOF = Nothing
        Dim dtMappatureRigheTesta As DataTable = Nothing
        Try
            oCLECRGSOF = CType(Entity, CLECRGSOF)

            If Not Me("CRM_OfferteRighe_ArchiviazioneDaToolbar") Then
                Exit Sub
            End If
            If Not bVisualizzaTastoArchiviazione Then
                Exit Sub
            End If
            If Not CRM_Offerte_TestEventiBusinessFilePossibili(True) Then
                Exit Sub
            End If

            If Not GetDatatablePerMappature(drRigaSelezionata, dtMappatureRigheTesta, "ec_", "mo_", enumProvenienzaGetDtMappature.OFFERTE_CRM) Then
                Exit Sub
            End If

            ' Flags passed to CRM_OfferteRighe_CreaArrayValoriChiavi in this file: the first is
            ' True only on the delete and restore paths, which pass Nothing for the mapping table.
            ' The second is bNew or False. The third is True only in row viewing.
            If Not CRM_OfferteRighe_CreaArrayValoriChiavi(False, oCLECRGSOF.bNew, False, _
                                                          CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")), _
                                                          CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_vers")), _
                                                          dtMappatureRigheTesta, informazioniFascicolazione) Then
                Exit Sub
            End If

            ' This uses Rows(0) of the mapping table, so GetDatatablePerMappature must have
            ' produced at least one row.
            InserimentoDaSdk("CRM_OFFERTE_RIG", CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                             CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", _
                              dtMappatureRigheTesta.Rows(0), informazioniFascicolazione)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the archive viewer for the whole offer under CRM_OFFERTE. The dataset checks run
    ''' first, so an unloaded or empty offer exits before the guard and event test run and before
    ''' TESTA row 0 is read.
    ''' </summary>
    Public Overridable Sub CRM_Offerte_VisualizzazioneDaToolbar()
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Dim oCLECRGSOF As CLECRGSOF = Nothing
        Try
            oCLECRGSOF = CType(Entity, CLECRGSOF)

            If oCLECRGSOF.dsShared Is Nothing Then
                Exit Sub
            End If
            If oCLECRGSOF.dsShared.Tables.Count = 0 Then
                Exit Sub
            End If
            If oCLECRGSOF.dsShared.Tables("TESTA").Rows.Count = 0 Then
                Exit Sub
            End If
            If Not Me("CRM_Offerte_VisualizzazioneDaToolbar") Then
                Exit Sub
            End If
            If Not CRM_Offerte_TestEventiBusinessFilePossibili(False) Then
                Exit Sub
            End If

            ' The leading True is the viewing use of CRM_Offerte_CreaArrayValoriChiavi; the
            ' deletion path passes False. Both the header table and the row table are passed in.
            If Not CRM_Offerte_CreaArrayValoriChiavi(True, oCLECRGSOF.dsShared.Tables("TESTA"), oCLECRGSOF.dsShared.Tables("CORPO"), informazioniFascicolazione) Then
                Exit Sub
            End If

            VisualizzazioneDaSdk("CRM_OFFERTE", CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", informazioniFascicolazione)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the automatically built file for the whole offer. An unsaved offer (bNew) is refused
    ''' with a request to save. Otherwise the offer is refiled with refusal messages enabled, and
    ''' the result is opened under CRM_OFFERTE.
    ''' </summary>
    Public Overridable Sub CRM_Offerte_VisualizzaFascicoloAutomaticoDaToolbar()
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Try
            If Not Me("CRM_Offerte_VisualizzaFascicoloAutomaticoDaToolbar") Then
                Exit Sub
            End If
            If Not bVisualizzaTastoArchiviazione Then
                Exit Sub
            End If

            If Not CRM_Offerte_TestEventiBusinessFilePossibili(False) Then
                Exit Sub
            End If

            If CType(Entity, CLECRGSOF).bNew Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare.")
                Exit Sub
            End If

            ' The callee also checks the non-interactive module flag, so this path needs both that
            ' flag and bVisualizzaTastoArchiviazione.
            If Not CRM_Offerte_FascicolazioneAutomatica(informazioniFascicolazione, True) Then
                Exit Sub
            End If

            VisualizzaFascicoloAutomatico("CRM_OFFERTE", informazioniFascicolazione)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Header-level filing. It maps TESTA row 0 with the et_/td_ prefixes and the ORDINI source,
    ''' builds the key list, checks permission for CRM_OFFERTE with the header tipork, serie and
    ''' "*", and runs the base EseguiFascicolazioneAutomatica. Any step returning False stops the
    ''' chain. The key builder replaces the instance assigned here, and the caller receives the
    ''' replacement. TESTA row 0 must exist before this is called.
    ''' </summary>
    Public Overridable Function CRM_Offerte_FascicolazioneAutomatica(ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, _
                                                                     ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Dim oCLECRGSOF As CLECRGSOF = Nothing
        Dim dtMappatureTesta As DataTable = Nothing
        Dim informazioniFascicolazioneRicerca As Object = Nothing

        Try
            If Not Me("CRM_Offerte_FascicolazioneAutomatica") Then
                Return False
            End If

            If Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Return False
            End If

            oCLECRGSOF = CType(Entity, CLECRGSOF)

            informazioniFascicolazione = New Utility.ClsBusSalvataggio
            informazioniFascicolazioneRicerca = New Utility.ClsBusSalvataggio

            If Not GetDatatablePerMappature(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0), dtMappatureTesta, "et_", "td_", enumProvenienzaGetDtMappature.ORDINI) Then
                Return False
            End If

            ' The builder reads the offer directly from the entity's dataset and returns the list
            ' inside a fresh ClsBusSalvataggio.
            If Not CRM_Offerte_CreaArrayValoriChiaviFascicolazione(dtMappatureTesta, informazioniFascicolazione) Then
                Return False
            End If

            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CRM_OFFERTE", _
                                                     CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                     CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), _
                                                     "*", bVisMsgFascicolazioneNonAmmessa) Then
                Return False
            End If

            If Not EseguiFascicolazioneAutomatica("CRM_OFFERTE", _
                                                  CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                  CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), _
                                                  "*", True, False, informazioniFascicolazione) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Non-interactive refiling of the whole offer after a version change. Refusal messages are
    ''' suppressed and the Boolean result is discarded, so a failed filing never stops the caller.
    ''' </summary>
    Public Overridable Sub CRM_Offerte_FascicolazioneAutomaticaAggiornamentoVersione()
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Try
            If Not Me("CRM_Offerte_FascicolazioneAutomaticaAggiornamentoVersione") Then
                Exit Sub
            End If

            If Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            If Not CRM_Offerte_TestEventiBusinessFilePossibili(True) Then
                Exit Sub
            End If

            Dim oCLECRGSOF As CLECRGSOF = CType(Entity, CLECRGSOF)
            CRM_Offerte_FascicolazioneAutomatica(informazioniFascicolazione, False)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills informazioniSalvataggio.ListaInfoSalvataggio through
    ''' CLEHHCRAR.CRM_Offerte_CreazioneChiaviFascicolazione. The inputs are the database name, the
    ''' header codditt, et_tipork, et_anno and et_serie, the number from
    ''' DocMag_Ordini_Testa_GetCampoNumero, and the whole CORPO table. Once Test_BusinessFile
    ''' passes, the ByRef argument is always replaced with a new instance, so a caller that gets
    ''' False can still hold an empty object.
    ''' </summary>
    Public Overridable Function CRM_Offerte_CreaArrayValoriChiaviFascicolazione(ByVal dtRiga As DataTable, _
                                                                                ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim oCLECRGSOF As CLECRGSOF = Nothing
        Try
            If Not Test_BusinessFile() Then
                Return False
            End If

            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            oCLECRGSOF = CType(Entity, CLECRGSOF)

            ' OrElse short-circuits, so Tables("TESTA") is read only when the dataset exists and
            ' has tables. An offer with no header row gives False with no message.
            If oCLECRGSOF.dsShared Is Nothing OrElse oCLECRGSOF.dsShared.Tables.Count = 0 OrElse oCLECRGSOF.dsShared.Tables("TESTA").Rows.Count = 0 Then
                Return False
            End If

            If Not CLEHHCRAR.CRM_Offerte_CreazioneChiaviFascicolazione(CType(oApp.Db, CLA__DBAS).Nome, _
                                                                       CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("codditt")), _
                                                                       CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                                       CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_anno")), _
                                                                       CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), _
                                                                       DocMag_Ordini_Testa_GetCampoNumero(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0)), _
                                                                       oCLECRGSOF.dsShared.Tables("CORPO"), _
                                                                       informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Views the archive entries for one offer row under CRM_OFFERTE_RIG. Unlike row archiving it
    ''' does not check bVisualizzaTastoArchiviazione, and it passes True as the third key-builder
    ''' flag. The first mapping row goes to VisualizzazioneDaSdk along with the keys.
    ''' </summary>
    Public Overridable Sub CRM_OfferteRighe_VisualizzazioneDaToolbar(ByVal drRigaSelezionata As DataRow)
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Dim oCLECRGSOF As CLECRGSOF = Nothing
        Dim dtMappatureRigheTesta As DataTable = Nothing
        Try
            oCLECRGSOF = CType(Entity, CLECRGSOF)

            If Not Me("CRM_OfferteRighe_VisualizzazioneDaToolbar") Then
                Exit Sub
            End If
            If Not CRM_Offerte_TestEventiBusinessFilePossibili(True) Then
                Exit Sub
            End If

            If Not GetDatatablePerMappature(drRigaSelezionata, dtMappatureRigheTesta, "ec_", "mo_", enumProvenienzaGetDtMappature.OFFERTE_CRM) Then
                Exit Sub
            End If

            If Not CRM_OfferteRighe_CreaArrayValoriChiavi(False, oCLECRGSOF.bNew, True, _
                                                          CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")), _
                                                          CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_vers")), _
                                                          dtMappatureRigheTesta, informazioniFascicolazione) Then
                Exit Sub
            End If

            VisualizzazioneDaSdk("CRM_OFFERTE_RIG", CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                 CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), "*", _
                                 dtMappatureRigheTesta.Rows(0), informazioniFascicolazione)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints a barcode label for the offer. The description starts from the extended description
    ''' of the first internal coding found for CRM_OFFERTE with the header tipork, and is empty if
    ''' none is found. IntegraStringaBarcode can stop the print. The SDK builds the barcode from
    ''' tipork, anno, serie, numdoc and vers, and StampaBarcode prints the barcode with the
    ''' description.
    ''' </summary>
    Public Overridable Sub CRM_Offerte_StampaBarcodeDaToolbar()
        Dim strBarcode As String = ""
        Dim strDescrizione As String = ""
        Dim strDescrOggetto As String = ""
        Dim colCodificaInterna As Lanveren.BusinessObject.GestoreFramework.ClsBus_CodificaInternaOggetti.ClsBus_CodificaInternaOggetti_Collection = Nothing
        Dim messErrore As String = ""
        Dim oCLECRGSOF As CLECRGSOF = Nothing
        Try
            oCLECRGSOF = CType(Entity, CLECRGSOF)

            If Not Me("CRM_Offerte_StampaBarcodeDaToolbar") Then
                Exit Sub
            End If

            If Not objSdk.TrovaCodInternaOggetto("CRM_OFFERTE", CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), colCodificaInterna) Then
                Exit Sub
            End If

            If Not colCodificaInterna Is Nothing AndAlso colCodificaInterna.Count > 0 Then
                strDescrOggetto = colCodificaInterna(0).DescrizioneEstesa
            End If

            ' Example: description X, et_numdoc 125, et_serie "A " and et_vers 2 give "X num.
            ' 125/A - vers. 2 del " followed by et_datdoc in dd/MM/yyyy. With a blank serie the
            ' "/A" part is left out. The serie is trimmed for this text but passed untrimmed to
            ' the barcode builder below.
            strDescrizione = strDescrOggetto & " num. " & CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")) & _
                             IIf(CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_serie")).Trim = "", "", _
                                 "/" & CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_serie")).Trim) & _
                             " - vers. " & CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_vers")) & _
                             " del " & Format(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_datdoc"), "dd/MM/yyyy")

            ' IntegraStringaBarcode receives the entity and the composed description. A False
            ' result stops the method before any barcode string is built.
            If Not IntegraStringaBarcode(oCLECRGSOF, strDescrizione) Then
                Exit Sub
            End If

            If Not objSdk.CosruisciStringaPerBarcode_CRM_Offerte(CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), _
                                                                 CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_anno")), _
                                                                 CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_serie")), _
                                                                 CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")), _
                                                                 CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_vers")), _
                                                                 strBarcode, messErrore) Then
                ' messErrore comes from the SDK and is shown to the user; nothing is printed.
                GestMessaggi("", True, messErrore)
                Exit Sub
            End If

            StampaBarcode(False, strBarcode, CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_tipork")), strDescrizione)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes the archived data of an offer being deleted. Header entries under CRM_OFFERTE go
    ''' first, then row entries under CRM_OFFERTE_RIG keyed by the header et_numdoc and et_vers. If
    ''' the header deletion returns False, the row entries stay in place.
    ''' </summary>
    Public Overridable Sub CRM_Offerte_Cancellazione()
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Dim oCLECRGSOF As CLECRGSOF = Nothing
        Try
            oCLECRGSOF = CType(Entity, CLECRGSOF)

            If oCLECRGSOF.dsShared Is Nothing OrElse oCLECRGSOF.dsShared.Tables.Count = 0 OrElse oCLECRGSOF.dsShared.Tables("TESTA").Rows.Count = 0 Then
                Exit Sub
            End If

            ' Or evaluates both operands, so Me(name) and the module flag are both read. If
            ' deletion is not allowed but the viewing module is enabled, a DELETE log entry is
            ' written through ScriviLog_Modulo_BF00. It carries MSG_BF00_READONLY and the header
            ' keys, and nothing is removed.
            If Not Me("CRM_Offerte_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                If IsModuloVisualizzazioneAbilitato Then
                    Dim strErrore As String = MSG_BF00_READONLY
                    Dim strTipork As String = CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_tipork"))
                    Dim nAnno As Short = CShort(CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_anno")))
                    Dim strSerie As String = CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_serie"))
                    ' et_numdoc is converted through its string form with CInt. A value CInt
                    ' cannot parse throws into GestException, so no log entry is written in that
                    ' case.
                    Dim nNumdoc As Integer = CInt(CLN__STD.NTSCStr(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")))
                    Dim strLog As String = String.Format("errore: {0} et_tipork: {1} et_anno: {2} et_serie: {3} et_numdoc: {4}", _
                                                         CLN__STD.CStrSQL(CLN__STD.NTSCStr(strErrore)), CLN__STD.CStrSQL(strTipork), nAnno, _
                                                         CLN__STD.CStrSQL(strSerie), nNumdoc)
                    ScriviLog_Modulo_BF00("CRM_Offerte_Cancellazione", enumLogModuloOperazType.DELETE, strLog)
                End If
                Exit Sub
            End If

            If Not CRM_Offerte_CreaArrayValoriChiavi(False, oCLECRGSOF.dsShared.Tables("TESTA"), oCLECRGSOF.dsShared.Tables("CORPO"), informazioniFascicolazione) Then
                Exit Sub
            End If

            If Not CancellaDati("CRM_OFFERTE", informazioniFascicolazione) Then
                Exit Sub
            End If

            ' The row keys are requested with only et_numdoc and et_vers, passing Nothing for the
            ' mapping table. informazioniFascicolazione is passed again and refilled for the row
            ' deletion.
            If Not CRM_OfferteRighe_CreaArrayValoriChiavi(True, False, False, _
                                                          CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")), _
                                                          CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_vers")), _
                                                          Nothing, informazioniFascicolazione) Then
                Exit Sub
            End If

            ' The result of the row deletion is not checked.
            CancellaDati("CRM_OFFERTE_RIG", informazioniFascicolazione)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' With bNew True, the archived row entries keyed by the header et_numdoc and et_vers are
    ''' deleted through CancellaDati under CRM_OFFERTE_RIG. Otherwise only
    ''' CRM_OfferteRighe_CancellazioneRigheRimosse is called with the same two keys. Or evaluates
    ''' both operands of the guard, as in the deletion method.
    ''' </summary>
    Public Overridable Sub CRM_Offerte_Ripristino(ByVal bNew As Boolean)
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing
        Dim oCLECRGSOF As CLECRGSOF = Nothing
        Try
            oCLECRGSOF = CType(Entity, CLECRGSOF)

            If Not Me("CRM_Offerte_Ripristino") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            ' This branch reads TESTA row 0 without the dataset check that the other branch makes,
            ' so the header must be loaded when bNew is True.
            If bNew Then
                If Not CRM_OfferteRighe_CreaArrayValoriChiavi(True, bNew, False, _
                                                              CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")), _
                                                              CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_vers")), _
                                                              Nothing, informazioniFascicolazione) Then
                    Exit Sub
                End If

                If Not CancellaDati("CRM_OFFERTE_RIG", informazioniFascicolazione) Then
                    Exit Sub
                End If
            ElseIf Not oCLECRGSOF.dsShared Is Nothing Then
                CRM_OfferteRighe_CancellazioneRigheRimosse(CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_numdoc")), _
                                                           CLN__STD.NTSCInt(oCLECRGSOF.dsShared.Tables("TESTA").Rows(0).Item("et_vers")))
            End If
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

#End Region

#End Region

End Class

' Links CRM opportunity, CRM activity and serial-number records to a document archive. Toolbar
' actions archive, view, auto-file or print a barcode for the current record, and save and delete
' hooks keep the archive in step with the data. Each action first passes its method-enable setting
' and a business-file test. It then builds a ClsBusSalvataggio whose key list comes either from
' the first row of the OPPORTUN, CRACT or CRAC2 table in Me.Entity's shared dataset or from values
' passed in, and hands it to inherited calls such as AggiornaDati, CancellaDati or
' InserimentoDaSdk. Automatic filing builds its own single-entry key set, asks whether filing is
' allowed, then runs it. Every Catch routes to GestException, so a function that fails that way
' returns False, the default Boolean.
Imports SytaVan.CLN__STD
Imports Lanveren.Sdk
Imports Lanveren.BusinessObject.Utilities

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region " Archiviazione standard"

#Region " Metodi CRM_Opportunita "

    ''' <summary>
    ''' Builds two strings for the current opportunity: a readable caption and the barcode payload
    ''' returned by objSdk. It prints them only if the enable setting, the saved-record test and the
    ''' hook all pass.
    ''' </summary>
    Public Overridable Sub CRM_Opportunita_StampaBarcodeDaToolbar()

        Dim stBarcode As String = ""
        Dim stringaDaStampare As String = ""
        Dim message As String = ""

        Dim objEntity As CLECROPPO = Nothing

        Try

            ' Me.Entity is assigned to a CLECROPPO variable, so the entity must be an opportunity
            ' entity for the first-row reads below to work.
            objEntity = Me.Entity

            If Not Me.TestImpostazioni_AbilitazioneMetodo("CRM_Opportunita_StampaBarcodeDaToolbar") Then Exit Sub

            If Not CRM_Opportunita_TestEventiBusinessFilePossibili() Then Exit Sub

            ' The caption is the fixed prefix followed by the opportunity code from the first
            ' OPPORTUN row. For example, op_codoppo 15 gives "Opportunità num: : 15".
            stringaDaStampare = "Opportunità num: : " & NTSCStr(objEntity.dsShared.Tables("OPPORTUN").Rows(0).Item("op_codoppo"))

            ' The hook gets the caption ByRef, so an override can change the printed text before
            ' the barcode is built.
            If Not CRM_Opportunita_IntegraStringaBarcode(objEntity, stringaDaStampare) Then Exit Sub

            ' The barcode payload comes back through the ByRef stBarcode. On failure the SDK's
            ' message is shown and nothing is printed.
            If Not objSdk.CosruisciStringaPerBarcode_CRM_Opportunita(NTSCInt(objEntity.dsShared.Tables("OPPORTUN").Rows(0).Item("op_codoppo")), stBarcode, message) Then
                Me.GestMessaggi("", True, message)
                Exit Sub
            End If

            StampaBarcode(False, stBarcode, "", stringaDaStampare)

        Catch objException As Exception
            GestException(objException)
        End Try

    End Sub

    ''' <summary>
    ''' Overridable extension point that leaves the caption unchanged and returns True. Returning
    ''' False from an override stops the barcode print.
    ''' </summary>
    Public Overridable Function CRM_Opportunita_IntegraStringaBarcode(ByVal objEntity As CLECROPPO, ByRef strInfoBarcode As String) As Boolean
        Dim bRitorno As Boolean

        Try

            bRitorno = True

        Catch objException As Exception
            GestException(objException)
        End Try

        Return bRitorno

    End Function

    ''' <summary>
    ''' Delete hook for non-interactive use. The caller supplies all keys directly, so no entity row
    ''' is read. Both gates use Or, so both conditions are evaluated before the exit is decided.
    ''' </summary>
    Public Overridable Sub CRM_Opportunita_Cancellazione(ByVal codditt As String, ByVal codOpportunita As Integer, ByVal codLead As Integer, ByVal codArticolo As String)
        Dim informazioniCancellazione As Utility.ClsBusSalvataggio = Nothing
        Try

            If Not Me.TestImpostazioni_AbilitazioneMetodo("CRM_Opportunita_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            ' Passing True tells the key builder to use the given codditt, opportunity, lead and
            ' article values instead of a DataRow.
            If Not CRM_Opportunita_CreaArrayValoriChiavi(informazioniCancellazione, True, codditt, codOpportunita, codLead, codArticolo) Then Exit Sub

            CancellaDati("CRM_OPPORT", informazioniCancellazione)
        Catch objException As Exception
            GestException(objException)
        End Try

    End Sub

    ''' <summary>
    ''' Save hook. When bNew is True it does nothing and returns True. Otherwise it auto-files the
    ''' opportunity and then updates the archive keys from the first OPPORTUN row.
    ''' </summary>
    Public Overridable Function CRM_Opportunita_Salvataggio(ByVal bNew As Boolean) As Boolean
        Dim informazioniSalvataggio As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Dim objEntity As CLECROPPO = Nothing

        Try

            If Not bNew Then
                objEntity = Me.Entity

                If Not Me.TestImpostazioni_AbilitazioneMetodo("CRM_Opportunita_Salvataggio") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False

                ' The document-folder checks are turned off before any early Return. The Finally
                ' block turns them back on, so every exit path, including Return False and
                ' exceptions, restores them.
                objSdk.SetDisabilitaControlliDocFascicoli(True)

                ' OrElse short-circuits, so the OPPORTUN row count is read only when the dataset
                ' exists and has tables.
                If objEntity.dsShared Is Nothing OrElse objEntity.dsShared.Tables.Count = 0 OrElse _
                        objEntity.dsShared.Tables("OPPORTUN").Rows.Count = 0 Then
                    Return False
                End If

                If Not CRM_Opportunita_CreaArrayValoriChiavi(informazioniSalvataggio, False, "", 0, 0, "", objEntity.dsShared.Tables("OPPORTUN").Rows(0)) Then Return False

                ' Filing runs before AggiornaDati, and a filing failure returns False before the
                ' archive update happens. bTemporaneo is False, and the "not allowed" message is
                ' suppressed because this path is non-interactive.
                If Not CRM_Opportunita_FascicolazioneAutomatica(objEntity.dsShared.Tables("OPPORTUN").Rows(0).Item("codditt").ToString, CInt(objEntity.dsShared.Tables("OPPORTUN").Rows(0).Item("op_codoppo")), False, informazioniFascicolazione, False) Then Return False

                AggiornaDati("CRM_OPPORT", informazioniSalvataggio)

            End If

            Return True

        Catch objException As Exception
            GestException(objException)

        Finally
            ' The guard avoids a call on a missing objSdk. This can happen if the Try block failed
            ' before objSdk was used.
            If Not objSdk Is Nothing Then
                objSdk.SetDisabilitaControlliDocFascicoli(False)

            End If

        End Try
    End Function

    ''' <summary>
    ''' Shared precondition for the interactive opportunity actions. The business file must pass its
    ''' test, and the entity must not be a new, still-unsaved record.
    ''' </summary>
    Public Overridable Function CRM_Opportunita_TestEventiBusinessFilePossibili() As Boolean

        Try

            If Not Test_BusinessFile() Then Return False

            ' The check uses the entity's bNew flag. An existing opportunity that has unsaved
            ' edits still passes.
            If CType(Me.Entity, CLECROPPO).bNew Then
                Me.GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare l'opportunità")
                Return False
            End If

            Return True
        Catch objException As Exception
            GestException(objException)
        End Try

    End Function

    ''' <summary>
    ''' Fills informazioniSalvataggio with the archive key list for one opportunity. The object is
    ''' always replaced with a new ClsBusSalvataggio, so any earlier contents are discarded.
    ''' </summary>
    Public Overridable Function CRM_Opportunita_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByVal bValoriPassatiDaFuori As Boolean, ByVal codditt As String, ByVal codOpportunita As Integer, ByVal codLead As Integer, ByVal codArticolo As String, Optional drCorrente As DataRow = Nothing) As Boolean
        Dim codcli As Integer = 0


        Try
            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            ' In row mode a missing drCorrente fails the build. In values mode the ByVal
            ' parameters are used as given.
            If Not bValoriPassatiDaFuori Then
                If drCorrente Is Nothing Then
                    Return False
                End If

                ' NTSCStr and NTSCInt convert the row fields to String and Integer before they are
                ' passed on.
                codditt = NTSCStr(drCorrente.Item("codditt"))
                codOpportunita = NTSCInt(drCorrente.Item("op_codoppo"))
                codLead = NTSCInt(drCorrente.Item("op_codlead"))
                codArticolo = NTSCStr(drCorrente.Item("op_codart"))

            End If

            ' The customer code is looked up from the lead through the ByRef codcli. If the lookup
            ' fails, no keys are built.
            If Not ocldHhBusF.Lead_GetClienteAssociato(codditt, codLead, codcli) Then
                Return False
            End If

            ' The shared key builder writes straight into the new object's ListaInfoSalvataggio
            ' and also receives the database name and the resolved customer.
            If Not CLEHHCRAR.CRM_Opportunita_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, codOpportunita, codLead, codArticolo, codcli, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True

        Catch objException As Exception
            GestException(objException)

        End Try
    End Function

    ''' <summary>
    ''' Toolbar action that files the opportunity automatically and then opens the resulting folder.
    ''' The code arrives as a string, and CInt throws on non-numeric text, which the Catch hands to
    ''' GestException.
    ''' </summary>
    Public Overridable Sub CRM_Opportunita_FascicoloAutomaticoDaToolbar(ByVal codditt As String, ByVal codOpp As String)
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me.TestImpostazioni_AbilitazioneMetodo("CRM_Opportunita_FascicoloAutomaticoDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub ' SPERIMENTALE 06.06.18

            If Not CRM_Opportunita_TestEventiBusinessFilePossibili() Then Exit Sub

            ' This passes True for bVisMsgFascicolazioneNonAmmessa, so the user is told when
            ' filing is not allowed. The save path passes False.
            If Not CRM_Opportunita_FascicolazioneAutomatica(codditt, CInt(codOpp), False, informazioniFascicolazione, True) Then Exit Sub

            VisualizzaFascicoloAutomatico("CRM_OPPORT", informazioniFascicolazione)
        Catch objException As Exception
            GestException(objException)
        End Try

    End Sub

    ''' <summary>
    ''' Creates a fresh ClsBusSalvataggio and runs three steps in order: build the keys, check that
    ''' filing is possible, then execute it. The first failing step returns False, and the later
    ''' steps are skipped.
    ''' </summary>
    Public Overridable Function CRM_Opportunita_FascicolazioneAutomatica(ByVal codditt As String, ByVal codOppo As Integer, ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Try
            informazioniFascicolazione = New Utility.ClsBusSalvataggio

            If Not Me.CRM_Opportunita_CreaArrayValoriChiaviPerFascicolazioneAutomatica(codditt, codOppo, informazioniFascicolazione.ListaInfoSalvataggio) Then
                Return False
            End If

            If Not Me.FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CRM_OPPORT", "", "", "", bVisMsgFascicolazioneNonAmmessa) Then
                Return False
            End If

            If Not Me.EseguiFascicolazioneAutomatica("CRM_OPPORT", "", bTemporaneo, informazioniFascicolazione) Then
                Return False
            End If

            Return True
        Catch objException As Exception
            Me.GestException(objException)
        End Try
    End Function

    ''' <summary>
    ''' Builds a one-element list whose single principal entry identifies the opportun record by
    ''' database name, codditt and op_codoppo.
    ''' </summary>
    Public Overridable Function CRM_Opportunita_CreaArrayValoriChiaviPerFascicolazioneAutomatica(ByVal codditt As String, ByVal codOppo As Integer, ByRef listaInformazioniFascicolazione As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean
        Dim objInfoSaveP As Utility.ClsInfoSalvataggio = Nothing
        Try
            If Not Me.Test_BusinessFile Then Return False
            listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)

            objInfoSaveP = New Utility.ClsInfoSalvataggio
            objInfoSaveP.bPrincipale = True
            objInfoSaveP.TabellaGestionale = "opportun"
            objInfoSaveP.ListCampiValore = New Generic.Dictionary(Of String, String)

            objInfoSaveP.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objInfoSaveP.ListCampiValore.Add("codditt", codditt)
            ' The dictionary holds strings, so the Integer code is stored in its string form. For
            ' example, 42 becomes "42".
            objInfoSaveP.ListCampiValore.Add("op_codoppo", codOppo)
            listaInformazioniFascicolazione.Add(objInfoSaveP)


            Return True
        Catch objException As Exception
            Me.GestException(objException)
        End Try
    End Function

#End Region

#Region " Metodi CRM_Attivita "

    ''' <summary>
    ''' Archives the current activity through the SDK insert call. The activity may come from either
    ''' the CRACT or the CRAC2 table.
    ''' </summary>
    Public Overridable Sub CRM_Attivita_ArchiviazioneDaToolbar()

        Dim informazioniArchiviazione As Utility.ClsBusSalvataggio = Nothing
        Dim objEntity As CLECRCRAC = Nothing

        Try
            objEntity = Me.Entity
            ' Both gates use Or, so the enable setting and the archive-button flag are both read
            ' before the exit is decided.
            If Not Me.TestImpostazioni_AbilitazioneMetodo("CRM_Attivita_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub ' SPERIMENTALE 06.06.18

            If Not CRM_Attivita_TestEventiBusinessFilePossibili() Then Exit Sub

            If objEntity.dsShared Is Nothing OrElse objEntity.dsShared.Tables.Count = 0 Then Exit Sub

            ' The action stops unless at least one of the two activity tables is present.
            If Not objEntity.dsShared.Tables.Contains("CRACT") And Not objEntity.dsShared.Tables.Contains("CRAC2") Then Exit Sub


            ' If both tables are present, the CRAC2 call runs second. Each call assigns a new
            ' ClsBusSalvataggio, so the keys from CRAC2 replace those from CRACT.
            If objEntity.dsShared.Tables.Contains("CRACT") Then
                If Not CRM_Attivita_CreaArrayValoriChiavi(informazioniArchiviazione, False, "", 0, 0, objEntity.dsShared.Tables("CRACT").Rows(0)) Then Exit Sub
            End If

            If objEntity.dsShared.Tables.Contains("CRAC2") Then
                If Not CRM_Attivita_CreaArrayValoriChiavi(informazioniArchiviazione, False, "", 0, 0, objEntity.dsShared.Tables("CRAC2").Rows(0)) Then Exit Sub
            End If


            InserimentoDaSdk("CRM_ATTIVITA", "", "*", "*", informazioniArchiviazione)


        Catch objException As Exception
            GestException(objException)
        End Try

    End Sub

    ''' <summary>
    ''' Opens the archive view for the current activity. Keys are built the same way as for
    ''' archiving, but only the method-enable setting gates the action, not the archive-button flag.
    ''' </summary>
    Public Overridable Sub CRM_Attivita_VisualizzazioneDaToolbar()

        Dim informazioniArchiviazione As Utility.ClsBusSalvataggio = Nothing
        Dim objEntity As CLECRCRAC = Nothing

        Try

            objEntity = Me.Entity

            If Not Me.TestImpostazioni_AbilitazioneMetodo("CRM_Attivita_VisualizzazioneDaToolbar") Then Exit Sub

            If Not CRM_Attivita_TestEventiBusinessFilePossibili() Then Exit Sub

            If objEntity.dsShared Is Nothing OrElse objEntity.dsShared.Tables.Count = 0 Then Exit Sub

            If Not objEntity.dsShared.Tables.Contains("CRACT") And Not objEntity.dsShared.Tables.Contains("CRAC2") Then Exit Sub


            If objEntity.dsShared.Tables.Contains("CRACT") Then
                If Not CRM_Attivita_CreaArrayValoriChiavi(informazioniArchiviazione, False, "", 0, 0, objEntity.dsShared.Tables("CRACT").Rows(0)) Then Exit Sub
            End If

            If objEntity.dsShared.Tables.Contains("CRAC2") Then
                If Not CRM_Attivita_CreaArrayValoriChiavi(informazioniArchiviazione, False, "", 0, 0, objEntity.dsShared.Tables("CRAC2").Rows(0)) Then Exit Sub
            End If

            VisualizzazioneDaSdk("CRM_ATTIVITA", "", "*", "*", informazioniArchiviazione)


        Catch objException As Exception
            GestException(objException)
        End Try

    End Sub

    ''' <summary>
    ''' Prints a barcode for the current activity. The caption and the payload are each taken from
    ''' whichever activity table is present. If both are present, the CRAC2 values win because they
    ''' are assigned last.
    ''' </summary>
    Public Overridable Sub CRM_Attivita_StampaBarcodeDaToolbar()

        Dim stBarcode As String = ""
        Dim stringaDaStampare As String = ""
        Dim message As String = ""
        Dim objEntity As CLECRCRAC = Nothing

        Try

            objEntity = Me.Entity

            If Not Me.TestImpostazioni_AbilitazioneMetodo("CRM_Attivita_StampaBarcodeDaToolbar") Then Exit Sub

            If Not CRM_Attivita_TestEventiBusinessFilePossibili() Then Exit Sub

            If objEntity.dsShared Is Nothing OrElse objEntity.dsShared.Tables.Count = 0 Then Exit Sub

            If Not objEntity.dsShared.Tables.Contains("CRACT") And Not objEntity.dsShared.Tables.Contains("CRAC2") Then Exit Sub

            If objEntity.dsShared.Tables.Contains("CRACT") Then
                ' Example caption: ca_codcrac 7 gives "Attività num: : 7".
                stringaDaStampare = "Attività num: : " & NTSCStr(objEntity.dsShared.Tables("CRACT").Rows(0).Item("ca_codcrac"))
            End If

            If objEntity.dsShared.Tables.Contains("CRAC2") Then
                stringaDaStampare = "Attività num: : " & NTSCStr(objEntity.dsShared.Tables("CRAC2").Rows(0).Item("ca_codcrac"))
            End If

            If Not CRM_Attivita_IntegraStringaBarcode(objEntity, stringaDaStampare) Then Exit Sub

            ' The dataset checks are repeated after the overridable hook has run, so the barcode
            ' is built only if the tables are still there.
            If objEntity.dsShared Is Nothing OrElse objEntity.dsShared.Tables.Count = 0 Then Exit Sub

            If Not objEntity.dsShared.Tables.Contains("CRACT") And Not objEntity.dsShared.Tables.Contains("CRAC2") Then Exit Sub

            If objEntity.dsShared.Tables.Contains("CRACT") Then
                If Not objSdk.CosruisciStringaPerBarcode_CRM_Attivita(NTSCInt(objEntity.dsShared.Tables("CRACT").Rows(0).Item("ca_codcrac")), stBarcode, message) Then
                    Me.GestMessaggi("", True, message)
                    Exit Sub
                End If
            End If

            If objEntity.dsShared.Tables.Contains("CRAC2") Then
                ' When both tables exist, the SDK is called twice and stBarcode ends up holding
                ' the CRAC2 payload.
                If Not objSdk.CosruisciStringaPerBarcode_CRM_Attivita(NTSCInt(objEntity.dsShared.Tables("CRAC2").Rows(0).Item("ca_codcrac")), stBarcode, message) Then
                    Me.GestMessaggi("", True, message)
                    Exit Sub
                End If
            End If

            StampaBarcode(False, stBarcode, "", stringaDaStampare)

        Catch objException As Exception
            GestException(objException)
        End Try

    End Sub

    ''' <summary>
    ''' Overridable hook for the activity caption. Here it returns True and leaves the text as it
    ''' is.
    ''' </summary>
    Public Overridable Function CRM_Attivita_IntegraStringaBarcode(ByVal objEntity As CLECRCRAC, ByRef strInfoBarcode As String) As Boolean
        Dim bRitorno As Boolean

        Try

            bRitorno = True

        Catch objException As Exception
            GestException(objException)
        End Try

        Return bRitorno

    End Function

    ''' <summary>
    ''' Delete hook for non-interactive use, with caller-supplied keys. It passes Nothing for the
    ''' optional row because values mode never reads it.
    ''' </summary>
    Public Overridable Sub CRM_Attivita_Cancellazione(ByVal codditt As String, ByVal codAttivita As Integer, ByVal codLead As Integer)
        Dim informazioniCancellazione As Utility.ClsBusSalvataggio = Nothing
        Try

            If Not Me.TestImpostazioni_AbilitazioneMetodo("CRM_Attivita_Cancellazione") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Exit Sub

            If Not CRM_Attivita_CreaArrayValoriChiavi(informazioniCancellazione, True, codditt, codAttivita, codLead, Nothing) Then Exit Sub

            CancellaDati("CRM_ATTIVITA", informazioniCancellazione)


        Catch objException As Exception
            GestException(objException)
        End Try

    End Sub

    ''' <summary>
    ''' Save hook for an activity. For each activity table present, it builds the archive keys and
    ''' auto-files the record, then calls AggiornaDati once with the keys from the last table
    ''' processed. Unlike the opportunity save, it has no bNew short-circuit.
    ''' </summary>
    Public Overridable Function CRM_Attivita_Salvataggio() As Boolean
        Dim informazioniSalvataggio As Utility.ClsBusSalvataggio = Nothing
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Dim objEntity As CLECRCRAC = Nothing

        Try
            objEntity = Me.Entity

            If Not Me.TestImpostazioni_AbilitazioneMetodo("CRM_Attivita_Salvataggio") Or Not IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then Return False
            ' Folder checks are disabled here and restored in Finally on every exit, including the
            ' early Return False paths below.
            objSdk.SetDisabilitaControlliDocFascicoli(True)

            If objEntity.dsShared Is Nothing OrElse objEntity.dsShared.Tables.Count = 0 Then Return False

            If Not objEntity.dsShared.Tables.Contains("CRACT") And Not objEntity.dsShared.Tables.Contains("CRAC2") Then Return False


            If objEntity.dsShared.Tables.Contains("CRACT") Then

                If Not CRM_Attivita_CreaArrayValoriChiavi(informazioniSalvataggio, False, "", 0, 0, objEntity.dsShared.Tables("CRACT").Rows(0)) Then Return False

                ' A filing failure for either table returns False before AggiornaDati, so the
                ' archive is not updated.
                If Not CRM_Attivita_FascicolazioneAutomatica(objEntity.dsShared.Tables("CRACT").Rows(0).Item("codditt").ToString, CInt(objEntity.dsShared.Tables("CRACT").Rows(0).Item("ca_codcrac")), False, informazioniFascicolazione, False) Then Return False
            End If

            If objEntity.dsShared.Tables.Contains("CRAC2") Then
                If Not CRM_Attivita_CreaArrayValoriChiavi(informazioniSalvataggio, False, "", 0, 0, objEntity.dsShared.Tables("CRAC2").Rows(0)) Then Return False

                If Not CRM_Attivita_FascicolazioneAutomatica(objEntity.dsShared.Tables("CRAC2").Rows(0).Item("codditt").ToString, CInt(objEntity.dsShared.Tables("CRAC2").Rows(0).Item("ca_codcrac")), False, informazioniFascicolazione, False) Then Return False
            End If

            AggiornaDati("CRM_ATTIVITA", informazioniSalvataggio)

            Return True

        Catch objException As Exception
            GestException(objException)

        Finally

            If Not objSdk Is Nothing Then
                objSdk.SetDisabilitaControlliDocFascicoli(False)

            End If

        End Try
    End Function

    ''' <summary>
    ''' Precondition for the interactive activity actions. Unlike the opportunity version, it
    ''' rejects an entity that has any pending changes (bHasChanges), not only a new one.
    ''' </summary>
    Public Overridable Function CRM_Attivita_TestEventiBusinessFilePossibili() As Boolean

        Try

            If Not Test_BusinessFile() Then Return False

            If CType(Me.Entity, CLECRCRAC).bHasChanges Then
                Me.GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare l'attività")
                Return False
            End If

            Return True
        Catch objException As Exception
            GestException(objException)
        End Try

    End Function

    ''' <summary>
    ''' Activity counterpart of the opportunity key builder. It has no article key, and in row mode
    ''' it reads codditt, ca_codcrac and ca_codlead from drCorrente.
    ''' </summary>
    Public Overridable Function CRM_Attivita_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio, ByVal bValoriPassatiDaFuori As Boolean, ByVal codditt As String, ByVal codAttivita As Integer, ByVal codLead As Integer, Optional ByVal drCorrente As DataRow = Nothing) As Boolean
        Dim codcli As Integer = 0

        Try

            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            If Not bValoriPassatiDaFuori Then
                If drCorrente Is Nothing Then
                    Return False
                End If

                codditt = NTSCStr(drCorrente.Item("codditt"))

                codAttivita = NTSCInt(drCorrente.Item("ca_codcrac"))
                codLead = NTSCInt(drCorrente.Item("ca_codlead"))

            End If


            ' The customer linked to the lead is resolved first, because the key builder needs
            ' codcli.
            If Not ocldHhBusF.Lead_GetClienteAssociato(codditt, codLead, codcli) Then
                Return False
            End If

            If Not CLEHHCRAR.CRM_Attivita_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, codAttivita, codLead, codcli, informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True

        Catch objException As Exception
            GestException(objException)

        End Try
    End Function

    ''' <summary>
    ''' Toolbar action for automatic activity filing. The activity code arrives as a string and is
    ''' converted with CInt, and the "not allowed" message is shown to the user.
    ''' </summary>
    Public Overridable Sub CRM_Attivita_FascicoloAutomaticoDaToolbar(ByVal codditt As String, ByVal codAttivita As String)
        Dim informazioniFascicolazione As Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me.TestImpostazioni_AbilitazioneMetodo("CRM_Attivita_FascicoloAutomaticoDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub ' SPERIMENTALE 06.06.18

            If Not CRM_Attivita_TestEventiBusinessFilePossibili() Then Exit Sub

            If Not CRM_Attivita_FascicolazioneAutomatica(codditt, CInt(codAttivita), False, informazioniFascicolazione, True) Then Exit Sub

            VisualizzaFascicoloAutomatico("CRM_ATTIVITA", informazioniFascicolazione)
        Catch objException As Exception
            GestException(objException)
        End Try
    End Sub

    ''' <summary>
    ''' Same three-step sequence as the opportunity filing (keys, possibility check, execution), run
    ''' under the "CRM_ATTIVITA" archive type.
    ''' </summary>
    Public Overridable Function CRM_Attivita_FascicolazioneAutomatica(ByVal codditt As String, ByVal codAttivita As Integer, ByVal bTemporaneo As Boolean, ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio, ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Try
            informazioniFascicolazione = New Utility.ClsBusSalvataggio

            If Not Me.CRM_Attivita_CreaArrayValoriChiaviPerFascicolazioneAutomatica(codditt, codAttivita, informazioniFascicolazione.ListaInfoSalvataggio) Then
                Return False
            End If

            If Not Me.FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CRM_ATTIVITA", "", "", "", bVisMsgFascicolazioneNonAmmessa) Then
                Return False
            End If

            If Not Me.EseguiFascicolazioneAutomatica("CRM_ATTIVITA", "", bTemporaneo, informazioniFascicolazione) Then
                Return False
            End If

            Return True
        Catch objException As Exception
            Me.GestException(objException)
        End Try
    End Function

    ''' <summary>
    ''' Builds the single principal filing entry for the cract record, keyed by database name,
    ''' codditt and ca_codcrac.
    ''' </summary>
    Public Overridable Function CRM_Attivita_CreaArrayValoriChiaviPerFascicolazioneAutomatica(ByVal codditt As String, ByVal codAttivita As Integer, ByRef listaInformazioniFascicolazione As List(Of Lanveren.BusinessObject.Utilities.Utility.ClsInfoSalvataggio)) As Boolean
        Dim objInfoSaveP As Utility.ClsInfoSalvataggio = Nothing
        Try
            If Not Me.Test_BusinessFile Then Return False
            listaInformazioniFascicolazione = New List(Of Utility.ClsInfoSalvataggio)

            objInfoSaveP = New Utility.ClsInfoSalvataggio
            objInfoSaveP.bPrincipale = True
            objInfoSaveP.TabellaGestionale = "cract"
            objInfoSaveP.ListCampiValore = New Generic.Dictionary(Of String, String)

            objInfoSaveP.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            objInfoSaveP.ListCampiValore.Add("codditt", codditt)
            objInfoSaveP.ListCampiValore.Add("ca_codcrac", codAttivita)
            listaInformazioniFascicolazione.Add(objInfoSaveP)


            Return True
        Catch objException As Exception
            Me.GestException(objException)
        End Try
    End Function

#End Region

#Region " Metodi CS_AnagMatricole "

    ''' <summary>
    ''' Archives a serial-number record using the DataRow supplied by the caller rather than the
    ''' entity. The enable and archive-button gates are followed by the row test and the key build,
    ''' and any failure stops the action before the SDK insert call.
    ''' </summary>
    Public Overridable Sub CS_AnagMatricole_ArchiviazioneDaToolbar(ByVal drCorrente As System.Data.DataRow)
        Dim informazioniArchiviazione As Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me.TestImpostazioni_AbilitazioneMetodo("CS_AnagMatricole_ArchiviazioneDaToolbar") Or Not bVisualizzaTastoArchiviazione Then Exit Sub ' SPERIMENTALE 06.06.18

            If Not CS_AnagMatricole_TestEventiBusinessFilePossibili(drCorrente) Then Exit Sub

            If Not CS_AnagMatricole_CreaArrayValoriChiavi(informazioniArchiviazione, drCorrente) Then Exit Sub

            InserimentoDaSdk("CS_MATRICOLA", "", "*", "*", informazioniArchiviazione)

        Catch objException As Exception
            GestException(objException)
        End Try

    End Sub

#End Region


#End Region

End Class

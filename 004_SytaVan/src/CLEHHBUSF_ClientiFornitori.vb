' Drives document-archive operations for general-registry subjects, customers/suppliers,
' production progress and articles, through the objSdk object and shared helper routines. These
' operations are insert, view, delete, metadata update, automatic filing, barcode printing and
' late association from leads. Most entry points follow the same chain: a named gate through the
' class's default indexer, then a readiness test that needs Test_BusinessFile and a saved entity,
' then a ClsBusSalvataggio whose ListaInfoSalvataggio holds table and field-value keys, then an
' SDK or helper call such as InserimentoDaSdk, VisualizzazioneDaSdk or CancellaDati. The methods
' share the current entity (Me.Entity, read at row nCurRow of its ANAGRA table), objSdk, oApp and
' strDittaCorrente. Each method catches its own exceptions and routes them to GestException, so a
' Boolean function then ends with the default False.
Imports Lanveren.BusinessObject.Utilities
Imports System.Collections
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports SytaVan.CLN__STD
Imports Lanveren.Sdk.IntegrazioneSdk
Imports System.CodeDom
Imports Lanveren.BusinessObject.BusinessCore.ModuloArchiviazione

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ''' <summary>
    ''' Its Handle is passed to the SDK insert as the owner window. It is 0 when no form is set.
    ''' </summary>
    ' FormChiamante: declared in CLEHHBUSF_Proprieta.vb (with its backing field).
'    Public WithEvents FormChiamante As FRM__CHIL

#Region " AngraficaGenerale "
    ''' <summary>
    ''' Archives a document for the current general-registry subject from the toolbar. The checks
    ''' run in a fixed order: the named gate, the archive-button flag, then the saved-entity test.
    ''' Only the unsaved case shows a message; the others exit silently. Keys are built with codanag
    ''' 0, so the entity's own lConto is used.
    ''' </summary>
    Public Overridable Sub AngraficaGenerale_ArchiviazioneDaToolbar()

        Dim info As Utility.ClsBusSalvataggio = Nothing
        Dim codditta As String = ""
        Dim dominio As String = ""
        Dim utente As String = ""
        Dim password As String = ""
        Dim hWindowHandle As Integer = 0
        Dim msgErr As String = ""
        Try
            If Not Me("AngraficaGenerale_ArchiviazioneDaToolbar") Then
                Exit Sub
            End If

            If Not bVisualizzaTastoArchiviazione Then
                Exit Sub
            End If


            If Not AngraficaGenerale_TestEventiBusinessFilePossibili() Then Exit Sub

            ' GetParamFE fills codditta, dominio and utente for the current company under the
            ' "AG_DittaBF" key. Only codditta is used afterwards, as the company handed to the
            ' SDK.
            Call GetParamFE(strDittaCorrente, 0, "AG_DittaBF", codditta, dominio, utente)

            If Not AngraficaGenerale_CreaArrayValoriChiavi(False, strDittaCorrente, 0, info) Then
                Exit Sub
            End If

            ' Owner window for the SDK dialog; 0 stands for no owner.
            If Me.FormChiamante Is Nothing Then
                hWindowHandle = 0
            Else
                hWindowHandle = Me.FormChiamante.Handle
            End If

            ' Arguments are the user and database names from oApp, the company from GetParamFE,
            ' the object code "ANAGRAFE_GENER" and "*" wildcards. A False result carries its text
            ' in msgErr, which is shown as an error.
            If Not EseguiInserimentoDaSdk(objSdk, oApp.User.Nome, oApp.Db.Nome, codditta, "ANAGRAFE_GENER", "", "*", "*", Nothing, info, hWindowHandle, False, msgErr) Then
                GestMessaggi("", True, msgErr)
            End If

        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the archived documents of the current subject. It uses
    ''' WorkFlow_TestEventiBusinessFilePossibili instead of the registry-specific test and builds
    ''' the keys with bPerVisualizzazione True.
    ''' </summary>
    Public Overridable Sub AngraficaGenerale_VisualizzazioneDaToolbar()
        Dim info As Utility.ClsBusSalvataggio = Nothing
        Dim codditta As String = ""
        Dim dominio As String = ""
        Dim utente As String = ""
        Dim password As String = ""
        Try
            If Not Me("AngraficaGenerale_VisualizzazioneDaToolbar") Then Exit Sub

            If Not WorkFlow_TestEventiBusinessFilePossibili() Then
                Exit Sub
            End If

            Call GetParamFE(strDittaCorrente, 0, "AG_DittaBF", codditta, dominio, utente)

            If Not AngraficaGenerale_CreaArrayValoriChiavi(True, strDittaCorrente, 0, info) Then
                Exit Sub
            End If

            ' The codditta obtained from GetParamFE goes in the company position here.
            VisualizzazioneDaSdk("ANAGRAFE_GENER", "", codditta, "*", "*", Nothing, info)
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Deletes archive data tied to a subject. With codanag 0, key building falls back to the
    ''' current entity's account; a non-zero value targets that account directly.
    ''' </summary>
    Public Overridable Sub AngraficaGenerale_Cancellazione(ByVal codanag As Integer)

        Dim info As Utility.ClsBusSalvataggio = Nothing
        Dim codditta As String = ""
        Dim dominio As String = ""
        Dim utente As String = ""
        Dim password As String = ""
        Try
            If Not Me("AngraficaGenerale_Cancellazione") Then
                Exit Sub
            End If

            If Not AngraficaGenerale_TestEventiBusinessFilePossibili() Then Exit Sub

            Call GetParamFE(strDittaCorrente, 0, "AG_DittaBF", codditta, dominio, utente)

            If Not AngraficaGenerale_CreaArrayValoriChiavi(False, strDittaCorrente, codanag, info) Then
                Exit Sub
            End If

            ' CancellaDati receives only the object code and the keys, and its outcome is not
            ' checked here.
            CancellaDati("ANAGRAFE_GENER", info)

        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a subject's archive metadata without user interaction. It returns True only when the
    ''' SDK update succeeds. Every earlier gate returns False without a message. An exception is
    ''' reported and the function then ends with the default False.
    ''' </summary>
    Public Overridable Function AngraficaGenerale_AggiornaDati(ByVal codanag As Integer) As Boolean

        Dim info As Utility.ClsBusSalvataggio = Nothing
        Dim codditta As String = ""
        Dim dominio As String = ""
        Dim utente As String = ""
        Dim password As String = ""
        Dim MsgErr As String = ""

        Try

            If Not Me("AngraficaGenerale_AggiornaDati") Then
                Return False
            End If

            If Not Me("AngraficaGenerale_AggiornaDati") Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Return False
            End If

            If Not WorkFlow_TestEventiBusinessFilePossibili() Then
                Return False
            End If

            Call GetParamFE(strDittaCorrente, 0, "AG_DittaBF", codditta, dominio, utente)

            If Not AngraficaGenerale_CreaArrayValoriChiavi(False, strDittaCorrente, codanag, info) Then
                Return False
            End If

            ' Identifying fields are set on info because SDKAggiornaDati receives only info. The
            ' helper routines used elsewhere take these values as separate parameters instead.
            info.UtenteBUS = oApp.User.Nome
            info.AziendaBUS = oApp.Db.Nome
            info.DittaBUS = codditta
            info.CodiceOggetto = "ANAGRAFE_GENER"

            ' The True second argument is passed as is; on failure the SDK's message is shown as
            ' an error.
            If Not Me.objSdk.SDKAggiornaDati(info, True, MsgErr) Then
                Call GestMessaggi("", True, MsgErr)
                Return False
            End If

            Return True
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the key list for a general-registry subject into a new ClsBusSalvataggio, replacing
    ''' whatever the caller passed ByRef. Example: codanag 0 with entity lConto 1500 builds keys for
    ''' account 1500, while codanag 27 builds them for 27.
    ''' </summary>
    Public Overridable Function AngraficaGenerale_CreaArrayValoriChiavi(ByVal bPerVisualizzazione As Boolean,
                                                                        ByVal codditt As String,
                                                                        ByVal codanag As Integer,
                                                                        ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean

        Dim oEntity As CLE__ANAG = Nothing

        Try
            If Not Me.Test_BusinessFile Then
                Return False
            End If

            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            oEntity = Me.Entity

            ' Zero selects the subject currently loaded in the entity.
            If codanag = 0 Then
                codanag = oEntity.lConto
            End If

            ' The shared CLEHHCRAR routine fills ListaInfoSalvataggio in place, and a False result
            ' from it aborts.
            If Not CLEHHCRAR.Anagen_CreazioneChiaviSalvataggio(oApp.Db.Nome,
                                                      codditt,
                                                      codanag,
                                                      informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Readiness check shared by the registry methods. It fails silently when Test_BusinessFile is
    ''' off. It shows a non-error message (second argument False) while the entity is still new,
    ''' since an unsaved subject has no stored key to archive against.
    ''' </summary>
    Public Overridable Function AngraficaGenerale_TestEventiBusinessFilePossibili() As Boolean
        Dim oENtity As CLE__ANAG = Nothing
        Try

            If Not Me.Test_BusinessFile Then
                Return False
            End If

            oENtity = Me.Entity
            If oENtity.bNew Then
                Call GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il soggetto")
                Return False
            End If


            Return True
        Catch ex As Exception
            Call GestException(ex)
        End Try

    End Function
#End Region


#Region "Clienti/Fornitori"

    ''' <summary>
    ''' Archives a document for a customer/supplier from the toolbar. The gates run in the same
    ''' order as for the general registry. The type handed to InserimentoDaSdk is the current row's
    ''' an_tipo, so the SDK classifies the document by subject type.
    ''' </summary>
    Public Overridable Sub ClientiFornitori_ArchiviazioneDaToolbar()
        Dim info As Utility.ClsBusSalvataggio = Nothing
        Dim oentity As CLE__CLIE = Nothing

        Dim hWindowHandle As Integer = 0
        Dim msgErr As String = ""
        Try
            ' The entity is read before the gate so the later call can index its current ANAGRA
            ' row.
            oentity = Me.Entity
            If Not Me("ClientiFornitori_ArchiviazioneDaToolbar") Then
                Exit Sub
            End If

            If Not bVisualizzaTastoArchiviazione Then
                Exit Sub
            End If


            If Not ClientiFornitori_TestEventiBusinessFilePossibili() Then Exit Sub

            If Not ClientiFornitori_CreaArrayValoriChiavi(False, info) Then
                Exit Sub
            End If

            InserimentoDaSdk("ANAGRAFE_CLIENTI", NTSCStr(oentity.dsShared.Tables!ANAGRA.Rows(oentity.nCurRow)!an_tipo), "*", "*", info)
        Catch ex As Exception
            Call GestException(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Runs around saving a customer/supplier. It first refreshes the registry record through
    ''' ocldHhBusF. Then, if the readiness test passes, it runs automatic filing with bTemporaneo
    ''' False and without the "not allowed" message.
    ''' </summary>
    Public Overridable Sub ClientiFornitori_Salvataggio()

        Dim info As Utility.ClsBusSalvataggio = Nothing
        Dim oEntity As CLE__CLIE = Nothing

        Dim codditt As String = ""
        Dim codanag As Integer = 0

        Try

            If Not Me("ClientiFornitori_Salvataggio") Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            oEntity = Me.Entity

            ' Guards the nCurRow read: a missing dataset, no tables or zero ANAGRA rows leave
            ' silently.
            If oEntity.dsShared Is Nothing OrElse oEntity.dsShared.Tables.Count = 0 OrElse oEntity.dsShared.Tables!ANAGRA.Rows.Count = 0 Then
                Exit Sub
            End If

            codditt = NTSCStr(oEntity.dsShared.Tables!ANAGRA.Rows(oEntity.nCurRow)!codditt)
            codanag = NTSCInt(oEntity.dsShared.Tables!ANAGRA.Rows(oEntity.nCurRow)!an_conto)

            ' The registry update runs before the readiness test, so it happens even when that
            ' test then blocks the filing.
            ocldHhBusF.EseguiAggiornaAnagrafica(codditt , codanag)

            If Not ClientiFornitori_TestEventiBusinessFilePossibili() Then Exit Sub

            ' info starts as Nothing and is created by the callee; the Boolean result is not used
            ' here.
            Call ClientiFornitori_FascicolazioneAutomatica(False, info, False)

        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the automatic folder for the current subject. It first asks whether filing is allowed,
    ''' with the refusal message enabled, then opens the folder using the keys produced by that
    ''' step.
    ''' </summary>
    Public Overridable Sub ClientiFornitori_VisualizzaFascicoloAutomaticoDaToolbar()

        Dim info As Utility.ClsBusSalvataggio = Nothing
        Dim oEntity As CLE__CLIE = Nothing
        Try
            oEntity = Me.Entity

            If Not Me("ClientiFornitori_VisualizzaFascicoloAutomaticoDaToolbar") Then
                Exit Sub
            End If

            If Not ClientiFornitori_TestEventiBusinessFilePossibili() Then Exit Sub

            If Not ClientiFornitori_FascicolazioneAutomatica(False, info, True) Then Exit Sub

            VisualizzaFascicoloAutomatico("ANAGRAFE_CLIENTI", info)

        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks and runs automatic filing for the current customer/supplier. Keys are built in
    ''' viewing mode (True). FascicolazioneAutomaticaPossibile then decides using the subject type,
    ''' and bVisMsgFascicolazioneNonAmmessa controls whether a refusal is shown.
    ''' EseguiFascicolazioneAutomatica then receives bTemporaneo. The ByRef parameter hands the
    ''' populated keys back for the caller to reuse.
    ''' </summary>
    Public Overridable Function ClientiFornitori_FascicolazioneAutomatica(ByVal bTemporaneo As Boolean,
                                                                         ByRef informazioniFascicolazione As Utility.ClsBusSalvataggio,
                                                                         ByVal bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

        Dim oEntity As CLE__CLIE = Nothing

        Try

            informazioniFascicolazione = New Utility.ClsBusSalvataggio

            If Not ClientiFornitori_CreaArrayValoriChiavi(True, informazioniFascicolazione) Then
                Return False
            End If

            oEntity = Me.Entity

            ' The two empty strings are passed as they stand; only the object code and an_tipo
            ' identify the filing rule here.
            If Not FascicolazioneAutomaticaPossibile(informazioniFascicolazione,
                                                    "ANAGRAFE_CLIENTI",
                                                     NTSCStr(oEntity.dsShared.Tables!ANAGRA.Rows(oEntity.nCurRow)!an_tipo), "", "", bVisMsgFascicolazioneNonAmmessa) Then
                Return False
            End If

            If Not EseguiFascicolazioneAutomatica("ANAGRAFE_CLIENTI", NTSCStr(oEntity.dsShared.Tables!ANAGRA.Rows(oEntity.nCurRow)!an_tipo) , bTemporaneo, informazioniFascicolazione) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Opens the archived documents for a customer/supplier from the toolbar. Keys are built in
    ''' viewing mode and the type comes from an_tipo of the current row.
    ''' </summary>
    Public Overridable Sub ClientiFornitori_VisualizzazioneDaToolbar()

        Dim info As Utility.ClsBusSalvataggio = Nothing
        Dim oEntity As CLE__CLIE = Nothing
        Try
            oEntity = Me.Entity

            If Not Me("ClientiFornitori_VisualizzazioneDaToolbar") Then Exit Sub

            If Not ClientiFornitori_TestEventiBusinessFilePossibili() Then
                Exit Sub
            End If

            If Not ClientiFornitori_CreaArrayValoriChiavi(True, info) Then
                Exit Sub
            End If

            VisualizzazioneDaSdk("ANAGRAFE_CLIENTI", NTSCStr(oEntity.dsShared.Tables!ANAGRA.Rows(oEntity.nCurRow)!an_tipo) , "*", "*", info)

        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Prints a barcode label for the current customer/supplier. The caption is built locally and
    ''' handed to IntegraStringaBarcode before printing. The barcode value itself comes from the
    ''' SDK, derived from the account number. Both go to StampaBarcode.
    ''' </summary>
    Public Overridable Sub ClientiFornitori_StampaBarcodeDaToolbar()
        Dim oENtity As CLE__CLIE = Nothing
        Dim barCode As String = ""
        Dim stringaPerBarCode As String = ""
        Dim msgErr As String = ""

        Dim codCliFor As Integer
        Dim tipo As String = ""
        Try

            oENtity = Me.Entity

            If Not Me("ClientiFornitori_StampaBarcodeDaToolbar") Then Exit Sub

            If Not ClientiFornitori_TestEventiBusinessFilePossibili() Then Exit Sub

            ' Example: an_tipo "c" upper-cases to "C", giving "Cliente: " followed by an_descr1.
            ' Any other value, including an empty one, gives "Fornitore: ". IIf returns Object,
            ' hence the ToString before concatenation.
            stringaPerBarCode = IIf(NTSCStr(oENtity.dsShared.Tables!ANAGRA.Rows(oENtity.nCurRow)!an_tipo).ToUpper = "C", "Cliente: ", "Fornitore: ").ToString & NTSCStr(oENtity.dsShared.Tables!ANAGRA.Rows(oENtity.nCurRow)!an_descr1)

            ' A False result stops the print before the SDK is asked for a code.
            If Not IntegraStringaBarcode(oENtity, stringaPerBarCode) Then Exit Sub

            codCliFor = NTSCInt(oENtity.dsShared.Tables!ANAGRA.Rows(oENtity.nCurRow)!an_conto)


            ' The SDK fills barCode from the account number. On failure msgErr is shown as an
            ' error and nothing is printed.
            If Not objSdk.CosruisciStringaPerBarcode_CliForn(codCliFor, barCode, msgErr) Then
                Call GestMessaggi("", True, msgErr)
                Exit Sub
            End If

            ' The False first argument and the empty third argument are passed as they stand.
            Call StampaBarcode(False, barCode, "", stringaPerBarCode)


        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes a customer/supplier's archive data without user interaction. Unlike the toolbar
    ''' methods it skips the saved-entity test and goes straight to key building, which still needs
    ''' a non-empty ANAGRA table.
    ''' </summary>
    Public Overridable Sub ClientiFornitori_Cancellazione()

        Dim info As Utility.ClsBusSalvataggio = Nothing

        Try

            If Not Me("ClientiFornitori_Cancellazione") Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            If Not ClientiFornitori_CreaArrayValoriChiavi(False, info) Then
                Exit Sub
            End If

            CancellaDati("ANAGRAFE_CLIENTI", info)

        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same readiness rule as the registry variant, applied to the customer/supplier entity:
    ''' Test_BusinessFile must be on and the entity must not be new.
    ''' </summary>
    Public Overridable Function ClientiFornitori_TestEventiBusinessFilePossibili() As Boolean
        Dim oENtity As CLE__CLIE = Nothing
        Try

            If Not Me.Test_BusinessFile Then
                Return False
            End If

            oENtity = Me.Entity

            If oENtity.bNew Then
                Call GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il soggetto")
                Return False
            End If

            Return True
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the customer/supplier keys from the current ANAGRA row: company codditt, account
    ''' an_conto and the lead codes linked to that account. It returns False when the business file
    ''' is off, the dataset is empty, the lead lookup fails or key building fails.
    ''' </summary>
    Public Overridable Function ClientiFornitori_CreaArrayValoriChiavi(ByVal bPerVisualizzazione As Boolean,
                                                                       ByRef informazioniSalvataggio As Utility.ClsBusSalvataggio) As Boolean
        Dim oEntity As CLE__CLIE = Nothing
        Dim codditt As String = ""
        Dim codanag As Integer = 0
        Dim listaCodiciLead As List(Of Integer) = Nothing

        Try
            If Not Me.Test_BusinessFile Then
                Return False
            End If

            informazioniSalvataggio = New Utility.ClsBusSalvataggio

            oEntity = Me.Entity

            If oEntity.dsShared Is Nothing OrElse oEntity.dsShared.Tables.Count = 0 OrElse oEntity.dsShared.Tables!ANAGRA.Rows.Count = 0 Then
                Return False
            End If

            codditt = NTSCStr(oEntity.dsShared.Tables!ANAGRA.Rows(oEntity.nCurRow)!codditt)
            codanag = NTSCInt(oEntity.dsShared.Tables!ANAGRA.Rows(oEntity.nCurRow)!an_conto)

            ' bPerVisualizzazione is forwarded to the lead lookup, and the other flags are
            ' literal. listaCodiciLead is filled ByRef and then included in the keys.
            If Not GetListaLeads(codditt, codanag, 0, bPerVisualizzazione, False, True, listaCodiciLead) Then
                Return False
            End If

            If Not CLEHHCRAR.ClientiFornitori_CreazioneChiaviSalvataggio(oApp.Db.Nome,
                                 codditt,
                                 codanag,
                                 listaCodiciLead,
                                 informazioniSalvataggio.ListaInfoSalvataggio) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function

#End Region

#Region "AssociazioneTardiva"
    ''' <summary>
    ''' When a lead becomes a customer, re-links the documents archived under that lead to the new
    ''' customer. The order is fixed: the lead itself under "CRM_LEADS", then each offer row under
    ''' "CRM_OFFERTE", then each opportunity row under "CRM_OPPORT". Both tables are fetched before
    ''' any association is made.
    ''' </summary>
    Public Overridable Sub ClientiFornitori_NuovoClienteDaLead(ByVal codditt As String , ByVal codLead As Integer , ByVal codCliente As Integer)
        Dim offerteAssociateLead As System.Data.DataTable = Nothing
        Dim opportunitaAssociateLead As System.Data.DataTable = Nothing
        Dim info As Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me("ClientiFornitori_NuovoClienteDaLead") Or Not Me.IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive Then
                Exit Sub
            End If

            If Not ocldHhBusF.Lead_GetOfferteAssociate(codditt , codLead, offerteAssociateLead) Then
                Exit Sub
            End If

            ' A Nothing table stops the whole association, including the lead's own.
            If offerteAssociateLead Is Nothing Then
                Exit Sub
            End If

            If Not ocldHhBusF.Lead_GetOpportunitaAssociate(codditt , codLead, opportunitaAssociateLead) Then
                Exit Sub
            End If

            If opportunitaAssociateLead Is Nothing Then
                Exit Sub
            End If

            ' A fresh container is used for each association, so each call carries exactly one
            ' principal entry plus the customer entry.
            info = New Utility.ClsBusSalvataggio

            ' The property ListaInfoSalvataggio is passed ByRef, so the list created by the
            ' builder is copied back into info when the call returns.
            If Not Me.ClientiFornitori_CreaArrayValoriChiavi_PerAssociazioneTardiva_DaLead_Lead(info.ListaInfoSalvataggio , codditt, codLead, codCliente) Then
                Exit Sub
            End If

            Call AssociazioneTardiva("CRM_LEADS", info)

            ' An exit inside this loop abandons the remaining offer rows and all opportunities.
            ' Associations already made stay in place.
            For Each lead As System.Data.DataRow In offerteAssociateLead.Rows
                info = New Utility.ClsBusSalvataggio

                If Not Me.ClientiFornitori_CreaArrayValoriChiavi_PerAssociazioneTardiva_DaLead_Offerte(info.ListaInfoSalvataggio , codditt, lead, codCliente) Then
                    Exit Sub
                End If

                Call AssociazioneTardiva("CRM_OFFERTE", info)
            Next

            For Each lead As System.Data.DataRow In opportunitaAssociateLead.Rows
                info = New Utility.ClsBusSalvataggio

                If Not Me.ClientiFornitori_CreaArrayValoriChiavi_PerAssociazioneTardiva_DaLead_Opportunita(info.ListaInfoSalvataggio, codditt , lead, codCliente) Then
                    Exit Sub
                End If

                Call AssociazioneTardiva("CRM_OPPORT", info)
            Next

        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds two entries. The principal one is for testoff, keyed by the company and the offer
    ''' row's five td_ columns. The secondary one is an anagra entry pointing at the new customer.
    ''' Every value is stored as text; for example, codCliente 42 becomes "42".
    ''' </summary>
    Public Overridable Function ClientiFornitori_CreaArrayValoriChiavi_PerAssociazioneTardiva_DaLead_Offerte(ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of Utility.ClsInfoSalvataggio) ,
                                                                        ByVal codditt As String ,
                                                                        ByVal offerta As System.Data.DataRow ,
                                                                        ByVal codCliente As Integer) As Boolean

        Dim oInfoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        Try

            If Not Me.Test_BusinessFile Then
                Return False
            End If

            ' The list is replaced outright, so anything in the caller's list beforehand is
            ' dropped.
            listaInformazioniSalvataggio = New System.Collections.Generic.List(Of Utility.ClsInfoSalvataggio)

            oInfoSalvataggio = New Utility.ClsInfoSalvataggio
            oInfoSalvataggio.bPrincipale = True
            oInfoSalvataggio.TabellaGestionale = "testoff"
            oInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            oInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            oInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            oInfoSalvataggio.ListCampiValore.Add("td_tipork", NTSCStr(offerta("td_tipork")))
            oInfoSalvataggio.ListCampiValore.Add("td_anno", NTSCStr(offerta("td_anno")))
            oInfoSalvataggio.ListCampiValore.Add("td_serie", NTSCStr(offerta("td_serie")))
            oInfoSalvataggio.ListCampiValore.Add("td_numord", NTSCStr(offerta("td_numord")))
            oInfoSalvataggio.ListCampiValore.Add("td_vers", NTSCStr(offerta("td_vers")))

            listaInformazioniSalvataggio.Add(oInfoSalvataggio)

            oInfoSalvataggio = New Utility.ClsInfoSalvataggio
            oInfoSalvataggio.bPrincipale = False
            oInfoSalvataggio.TabellaGestionale = "anagra"
            oInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            oInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            oInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            oInfoSalvataggio.ListCampiValore.Add("an_conto", NTSCStr(codCliente))

            listaInformazioniSalvataggio.Add(oInfoSalvataggio)

            Return True
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same two-entry shape for the lead: a principal "leads" entry keyed by le_codlead and a
    ''' secondary anagra entry with the customer account.
    ''' </summary>
    Public Overridable Function ClientiFornitori_CreaArrayValoriChiavi_PerAssociazioneTardiva_DaLead_Lead(ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of Utility.ClsInfoSalvataggio) ,
                                                                        ByVal codditt As String ,
                                                                        ByVal codLead As Integer ,
                                                                        ByVal codCliente As Integer) As Boolean

        Dim oInfoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        Try

            If Not Me.Test_BusinessFile Then
                Return False
            End If

            listaInformazioniSalvataggio = New System.Collections.Generic.List(Of Utility.ClsInfoSalvataggio)

            oInfoSalvataggio = New Utility.ClsInfoSalvataggio
            oInfoSalvataggio.bPrincipale = True
            oInfoSalvataggio.TabellaGestionale = "leads"
            oInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            oInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            oInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            oInfoSalvataggio.ListCampiValore.Add("le_codlead", NTSCStr(codLead))

            listaInformazioniSalvataggio.Add(oInfoSalvataggio)

            oInfoSalvataggio = New Utility.ClsInfoSalvataggio
            oInfoSalvataggio.bPrincipale = False
            oInfoSalvataggio.TabellaGestionale = "anagra"
            oInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            oInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            oInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            oInfoSalvataggio.ListCampiValore.Add("an_conto", NTSCStr(codCliente))

            listaInformazioniSalvataggio.Add(oInfoSalvataggio)

            Return True
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Same two-entry shape for one opportunity row, keyed by op_codoppo, with the customer as the
    ''' secondary anagra entry.
    ''' </summary>
    Public Overridable Function ClientiFornitori_CreaArrayValoriChiavi_PerAssociazioneTardiva_DaLead_Opportunita(ByRef listaInformazioniSalvataggio As System.Collections.Generic.List(Of Utility.ClsInfoSalvataggio) ,
                                                                        ByVal codditt As String ,
                                                                        ByVal opportunita As System.Data.DataRow ,
                                                                        ByVal codCliente As Integer) As Boolean

        Dim oInfoSalvataggio As Utility.ClsInfoSalvataggio = Nothing

        Try
            If Not Me.Test_BusinessFile Then
                Return False
            End If

            listaInformazioniSalvataggio = New System.Collections.Generic.List(Of Utility.ClsInfoSalvataggio)

            oInfoSalvataggio = New Utility.ClsInfoSalvataggio
            oInfoSalvataggio.bPrincipale = True
            oInfoSalvataggio.TabellaGestionale = "opportun"
            oInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            oInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            oInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            oInfoSalvataggio.ListCampiValore.Add("op_codoppo", NTSCStr(opportunita("op_codoppo")))

            listaInformazioniSalvataggio.Add(oInfoSalvataggio)

            oInfoSalvataggio = New Utility.ClsInfoSalvataggio
            oInfoSalvataggio.bPrincipale = False
            oInfoSalvataggio.TabellaGestionale = "anagra"
            oInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            oInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            oInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            oInfoSalvataggio.ListCampiValore.Add("an_conto", NTSCStr(codCliente))

            listaInformazioniSalvataggio.Add(oInfoSalvataggio)


            Return True
        Catch ex As Exception
            Call GestException(ex)
        End Try
    End Function

#End Region

#Region "AvanzamentoProduzione"

    ''' <summary>
    ''' Views production-progress documents for an article. It reuses the article key builder with
    ''' the given company and article code, then opens the view under "ANAGRAFE_MAG".
    ''' </summary>
    Public Overridable Sub AvanzamentoProduzione_VisualizzazioneDaToolbar( ByVal codditt As String , ByVal codArt As String )
        Dim info As Utility.ClsBusSalvataggio = Nothing

        Try
            If Not Me("AvanzamentoProduzione_VisualizzazioneDaToolbar") Then
                Exit Sub
            End If

            If Not Articoli_CreaArrayValoriChiavi(info, codditt, codArt) Then
                Exit Sub
            End If

            ' DLL_Business is set after the keys are built, so it is carried in the same info
            ' object handed to the viewer.
            info.DLL_Business = "BNDBAVEX"
            VisualizzazioneDaSdk("ANAGRAFE_MAG", "", "*", "*", info)

        Catch ex As Exception
            Call GestException(ex)
        End Try

    End Sub

#End Region

#Region "Articoli"

    ''' <summary>
    ''' Shorter overload that forwards to the three-argument version with True as the third
    ''' argument.
    ''' </summary>
    Public Overridable Sub Articoli_ArchiviazioneDaToolbar( ByVal codditt As String , ByVal codArt As String)
        Articoli_ArchiviazioneDaToolbar(codditt, codArt, True)
    End Sub

#End Region

End Class

Imports Lanveren.BusinessFile.Framework.BaseClasses
Imports Lanveren.BusinessObject.Gestione.Dati
Imports Lanveren.BusinessObject.Utilities.Utility

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN




#Region "Versioni distinta"

    ''' <summary>
    ''' Archiviazione della versione distinta corrente
    ''' </summary>
    ''' <param name="drCorrente">riga risultante dalla select per la stampa. la riga corrisponde al record attualmente visualizzato in cle__ app</param>
    ''' <remarks></remarks>
    Public Overridable Sub VersioniDb_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' Toolbar archiving also needs bVisualizzaTastoArchiviazione. Or evaluates both
            ' operands, so Me(...) is called even when the flag is False.
            If Me("VersioniDb_ArchiviazioneDaToolbar") = False Or bVisualizzaTastoArchiviazione = False Then Exit Sub
            If VersioniDb_TestEventiBusinessFilePossibili(drCorrente) = False Then Exit Sub

            'creazione delle chiavi di salvataggio
            If VersioniDb_CreaArrayValoriChiavi(informazioniSalvataggio, CLN__STD.NTSCStr(drCorrente("codditt")), CLN__STD.NTSCStr(drCorrente("dbn_coddb")), CLN__STD.NTSCDate(drCorrente("dbn_dtinval")), _
                                                CLN__STD.NTSCInt(drCorrente("dbn_lottoin")), CLN__STD.NTSCInt(drCorrente("dbn_commeca")), CLN__STD.NTSCInt(drCorrente("dbn_codclie")), CLN__STD.NTSCStr(drCorrente("dbn_codpadre")), CLN__STD.NTSCStr(drCorrente("dbn_vers")), CLN__STD.NTSCStr(drCorrente("dbn_codcicl"))) = False Then Exit Sub

            InserimentoDaSdk("VERSIONI_DB", "", "*", "*", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Visualizzazione della versione distinta corrente
    ''' </summary>
    ''' <param name="drCorrente">riga risultante dalla select per la stampa. la riga corrisponde al record attualmente visualizzato in cle__ app</param>
    ''' <remarks></remarks>
    Public Overridable Sub VersioniDb_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try

            ' Viewing does not check bVisualizzaTastoArchiviazione, so documents remain viewable
            ' when the archiving button is disabled.
            If Me("VersioniDb_VisualizzazioneDaToolbar") = False Then Exit Sub
            If VersioniDb_TestEventiBusinessFilePossibili(drCorrente) = False Then Exit Sub

            'creazione delle chiavi di salvataggio
            If VersioniDb_CreaArrayValoriChiavi(informazioniSalvataggio, CLN__STD.NTSCStr(drCorrente("codditt")), CLN__STD.NTSCStr(drCorrente("dbn_coddb")), CLN__STD.NTSCDate(drCorrente("dbn_dtinval")), _
                                                CLN__STD.NTSCInt(drCorrente("dbn_lottoin")), CLN__STD.NTSCInt(drCorrente("dbn_commeca")), CLN__STD.NTSCInt(drCorrente("dbn_codclie")), CLN__STD.NTSCStr(drCorrente("dbn_codpadre")), CLN__STD.NTSCStr(drCorrente("dbn_vers")), CLN__STD.NTSCStr(drCorrente("dbn_codcicl"))) = False Then Exit Sub

            VisualizzazioneDaSdk("VERSIONI_DB", "", "*", "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancellazione del record
    ''' </summary>
    ''' <param name="codditt">chiave primaria del database</param>
    ''' <remarks></remarks>
    Public Overridable Sub VersioniDb_Cancellazione(ByVal codditt As String, codDb As String, dataIniVal As Date, codLotto As Integer, commessa As Integer, codCliente As Integer, codPadre As String, versione As String, codCiclo As String)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try


            ' Deletion is gated by IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive
            ' rather than the toolbar flag. It takes the keys as parameters and checks no row
            ' state, so it needs no current row.
            If Me("VersioniDb_Cancellazione") = False Or IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Exit Sub

            'creazione delle chiavi di salvataggio
            If VersioniDb_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codDb, dataIniVal, codLotto, commessa, codCliente, codPadre, versione, codCiclo) = False Then Exit Sub


            CancellaDati("VERSIONI_DB", informazioniSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shared precheck for the BOM version toolbar actions: the business file test passes, a
    ''' current row exists and the row has been saved.
    ''' </summary>
    Public Overridable Function VersioniDb_TestEventiBusinessFilePossibili(drCorrente As DataRow) As Boolean
        Try
            ' verifica che siano soddisfatti alcuni prerequisiti, indipendentemente
            ' dal particolare evento che si vuole fascicolare

            If Test_BusinessFile() = False Then Return False


            If drCorrente Is Nothing Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre posizionarsi in una versione distinta già esistente")
                Return False
            End If

            ' Keys are read from this row, so a new or edited row that has not been saved would
            ' give keys that differ from the stored record. Other row states pass this test.
            If drCorrente.RowState = DataRowState.Added Or
               drCorrente.RowState = DataRowState.Modified Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare la versione distinta")
                Return False
            End If


            Return True
        Catch ex As Exception
            ' After GestException the function ends without Return, so VB returns False. The same
            ' holds for every Boolean function here, so callers treat an exception as a failed
            ' check and stop.
            GestException(ex)
        End Try
    End Function

    Public Overridable Function VersioniDb_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, codditt As String, codDb As String, dataIniVal As Date, codLotto As Integer, commessa As Integer, codCliente As Integer, codPadre As String, versione As String, codCiclo As String) As Boolean
        Try
            If Test_BusinessFile() = False Then Return False

            ' The ByRef argument is replaced with a new object before the keys are filled, so
            ' anything the caller passed is discarded. If CLEHHCRAR fails, the caller holds a
            ' partly filled object but receives False and stops.
            informazioniSalvataggio = New ClsBusSalvataggio

            ' The name of the open database is passed together with the nine key fields, which
            ' both callers read from codditt and the dbn_ columns.
            If CLEHHCRAR.VersioniDb_CreazioneChiaviSalvataggio(DirectCast(oApp.Db, CLA__DBAS).Nome,
                                                               codditt, codDb, dataIniVal, codLotto, commessa, codCliente, codPadre, versione, codCiclo,
                                                               informazioniSalvataggio.ListaInfoSalvataggio) = False Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' This overload builds keys from the company and BOM code only, without date, lot, order,
    ''' customer, parent, version or cycle.
    ''' </summary>
    Public Overridable Function VersioniDb_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, codditt As String, codDb As String) As Boolean
        Try
            If Test_BusinessFile() = False Then Return False

            informazioniSalvataggio = New ClsBusSalvataggio

            If CLEHHCRAR.VersioniDb_CreazioneChiaviSalvataggio(DirectCast(oApp.Db, CLA__DBAS).Nome,
                                                               codditt, codDb,
                                                               informazioniSalvataggio.ListaInfoSalvataggio) = False Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#End Region

#Region "Centri di costo"

    ''' <summary>
    ''' Procedura che serve a far inserire il centro tramite il Builder
    ''' </summary>
    ''' <param name="drCorrente">riga risultante dalla select per la stampa. la riga corrisponde al record attualmente visualizzato in cle__ app</param>
    ''' <remarks></remarks>
    Public Overridable Sub CentriDiCosto_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            If Me("CentriDiCosto_ArchiviazioneDaToolbar") = False Or bVisualizzaTastoArchiviazione = False Then Exit Sub
            If CentriDiCosto_TestEventiBusinessFilePossibili(drCorrente) = False Then Exit Sub

            'creazione delle chiavi di salvataggio
            If CentriDiCosto_CreaArrayValoriChiavi(informazioniSalvataggio, drCorrente) = False Then Exit Sub

            InserimentoDaSdk("CENTRO_DI_COSTO", "", "*", "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Procedura che visualizza il centro corrente
    ''' </summary>
    ''' <param name="drCorrente">riga risultante dalla select per la stampa. la riga corrisponde al record attualmente visualizzato in cle__ app</param>
    ''' <remarks></remarks>
    Public Overridable Sub CentriDiCosto_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            If Me("CentriDiCosto_VisualizzazioneDaToolbar") = False Then Exit Sub
            If CentriDiCosto_TestEventiBusinessFilePossibili(drCorrente) = False Then Exit Sub

            'creazione delle chiavi di salvataggio
            If CentriDiCosto_CreaArrayValoriChiavi(informazioniSalvataggio, drCorrente) = False Then Exit Sub

            VisualizzazioneDaSdk("CENTRO_DI_COSTO", "", "*", "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancellazione del record
    ''' </summary>
    ''' <param name="codditt">chiave primaria del database</param>
    ''' <param name="codCentro">chiave primaria del database</param>
    ''' <remarks></remarks>
    Public Overridable Sub CentriDiCosto_Cancellazione(codditt As String, codCentro As Integer)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            If Me("CentriDiCosto_Cancellazione") = False Or IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Exit Sub

            'creazione delle chiavi di salvataggio
            If CentriDiCosto_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codCentro) = False Then Exit Sub

            CancellaDati("CENTRO_DI_COSTO", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Overridable Sub CentriDiCosto_Salva(ByVal codditt As String, codCentro As Integer)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            ' This runs without a row. The keys come from the parameters and are handed, already
            ' built, to CentriDiCosto_FascicolazioneAutomatica with drCorrente Nothing,
            ' bTemporaneo False (consolidated) and the refusal message suppressed. Its result is
            ' ignored, so a dossier that cannot be created does not stop the save.
            If Me("CentriDiCosto_Salva") = False Or IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Exit Sub

            'creazione delle chiavi di salvataggio
            If CentriDiCosto_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codCentro) = False Then Exit Sub

            'effettua una fascicolazione automatica principale se necessario
            CentriDiCosto_FascicolazioneAutomatica(Nothing, False, informazioniSalvataggio, False)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Effettua la fascicolazione automatica 
    ''' </summary>
    ''' <param name="drCorrente"></param>
    ''' <param name="bTemporaneo">Indica se il fascicolo è temporaneo o consolidato 
    '''     False = consolidato
    '''     True = temporaneo</param>
    ''' <returns>True -> in caso di operazione andata a buon fine, False -> se occorre effettuare un rollback</returns>
    ''' <remarks>Il componente utilizzato (EseguiFascicolazioneAutomatica) ha come parametro       
    '''         bApriCorpoFascicolo_false_appendiCorpoFascicolo_true As Boolean False = crea nuovo, True = appendi (default)
    ''' </remarks>
    Public Overridable Function CentriDiCosto_FascicolazioneAutomatica(drCorrente As DataRow, bTemporaneo As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio, bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean
        Try
            ' When drCorrente is Nothing, the keys already in informazioniFascicolazione are used
            ' as passed, as CentriDiCosto_Salva does. When a row is given, the keys are rebuilt
            ' from it and replace whatever the caller passed in.
            If drCorrente IsNot Nothing Then

                informazioniFascicolazione = New ClsBusSalvataggio

                'creazione delle chiavi di salvataggio
                If CentriDiCosto_CreaArrayValoriChiavi(informazioniFascicolazione, drCorrente) = False Then Return False

            End If

            If FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "CENTRO_DI_COSTO", "", "*", "", bVisMsgFascicolazioneNonAmmessa) = False Then Return False

            ' Both callers pass bTemporaneo False, so the dossier is created as consolidated.
            If EseguiFascicolazioneAutomatica("CENTRO_DI_COSTO", "", bTemporaneo, informazioniFascicolazione) = False Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Effettua la visualizzazione del fascicolo del centro corrente
    ''' </summary>
    ''' <param name="drCorrente">riga risultante dalla select per la stampa. la riga corrisponde al record attualmente visualizzato in cle__ app</param>
    ''' <remarks>Se non esiste un fascicolo per l’evento richiesto ed eventualmente per il particolare soggetto specifico, ecco diversi casi :       
    '''         - Se è prevista la creazione automatica del fascicolo, viene immediatamente creato e quindi visualizzato       
    '''         - Se è prevista la creazione del fascicolo su richiesta dell’operatore, viene immediatamente creato e e quindi visualizzato
    '''         - Se non è prevista la creazione automatica e non è prevista la creazione su richiesta dell’operatore, il sistema avvisa che non è possibile effettuare l’apertura, in quanto non è stato ancora creato un fascicolo      
    ''' </remarks>
    Public Overridable Sub CentriDiCosto_VisualizzaFascicoloAutomaticoDaToolbar(drCorrente As DataRow)
        Dim informazioniFascicolazione As ClsBusSalvataggio = Nothing

        Try
            ' Opening the cost centre dossier also requires the toolbar archiving flag. Passing
            ' True for bVisMsgFascicolazioneNonAmmessa lets the operator see why no dossier can be
            ' created.
            If Me("CentriDiCosto_VisualizzaFascicoloAutomaticoDaToolbar") = False Or bVisualizzaTastoArchiviazione = False Then Exit Sub
            If CentriDiCosto_TestEventiBusinessFilePossibili(drCorrente) = False Then Exit Sub

            'effettua o riapre la fascicolazione automatica principale se necessario
            If CentriDiCosto_FascicolazioneAutomatica(drCorrente, False, informazioniFascicolazione, True) = False Then Exit Sub

            ' Reached only when the automatic step created or reopened the dossier; a False from
            ' that step ends the sub before anything is opened.
            VisualizzaFascicoloAutomatico("CENTRO_DI_COSTO", informazioniFascicolazione)
        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Procedura che serve a far stampare una barcode sullo schedario del centri
    ''' </summary>
    ''' <param name="drCorrente">riga risultante dalla select per la stampa. la riga corrisponde al record attualmente visualizzato in cle__ app</param>
    ''' <remarks></remarks>
    Public Overridable Sub CentriDiCosto_StampaBarcodeDaToolbar(drCorrente As DataRow)
        Dim strBarcode As String = ""
        Dim strTextUnderBarcode As String = ""
        Dim strErrore As String = ""

        Try

            If Me("CentriDiCosto_StampaBarcodeDaToolbar") = False Then Exit Sub
            If CentriDiCosto_TestEventiBusinessFilePossibili(drCorrente) = False Then Exit Sub

            strTextUnderBarcode = "Centro: " & CLN__STD.NTSCStr(drCorrente("tb_descena"))

            ' This is an overridable hook that receives the caption ByRef and may extend or
            ' replace it; returning False cancels the print. For example, tb_descena "Magazzino"
            ' gives "Centro: Magazzino" unless the hook changes it.
            If CentriDiCosto_IntegraStringaBarcode(drCorrente, strTextUnderBarcode) = False Then Exit Sub

            ' objSdk must be assigned before this runs; if it is Nothing the call throws and ends
            ' in GestException. On False, strErrore is passed to GestMessaggi and nothing is
            ' printed.
            If objSdk.CosruisciStringaPerBarcode_Centri(CLN__STD.NTSCInt(drCorrente("tb_codcena")), strBarcode, strErrore) = False Then
                GestMessaggi("", False, strErrore)
                Exit Sub
            End If

            StampaBarcode(False, strBarcode, "", strTextUnderBarcode)
        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The default implementation leaves the caption unchanged and allows printing. Overrides can
    ''' add fields from drCorrente.
    ''' </summary>
    Public Overridable Function CentriDiCosto_IntegraStringaBarcode(drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean
        Try

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Shared precheck for the cost centre toolbar actions, with the same rules as the BOM version
    ''' one.
    ''' </summary>
    Public Overridable Function CentriDiCosto_TestEventiBusinessFilePossibili(drCorrente As DataRow) As Boolean
        Try
            ' verifica che siano soddisfatti alcuni prerequisiti, indipendentemente
            ' dal particolare evento che si vuole fascicolare

            If Test_BusinessFile() = False Then Return False

            If drCorrente Is Nothing Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre posizionarsi in un centro già esistente")
                Return False
            End If

            If drCorrente.RowState = DataRowState.Added Or
               drCorrente.RowState = DataRowState.Modified Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare il centro")
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Row overload that reads codditt and tb_codcena and delegates. A missing row returns False
    ''' with no message, unlike the toolbar precheck, which reports it.
    ''' </summary>
    Public Overridable Function CentriDiCosto_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, drCorrente As DataRow) As Boolean
        Dim codditt As String = ""
        Dim codCentro As Integer = 0


        Try
            If Test_BusinessFile() = False Then Return False

            If drCorrente Is Nothing Then Return False

            codditt = CLN__STD.NTSCStr(drCorrente("codditt"))

            codCentro = CLN__STD.NTSCInt(drCorrente("tb_codcena"))

            If CentriDiCosto_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codCentro) = False Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Function CentriDiCosto_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, codditt As String, codCentro As Integer) As Boolean
        Try
            If Test_BusinessFile() = False Then Return False

            informazioniSalvataggio = New ClsBusSalvataggio

            If CLEHHCRAR.CentriDiCosto_CreazioneChiaviSalvataggio(DirectCast(oApp.Db, CLA__DBAS).Nome, codditt, codCentro, informazioniSalvataggio.ListaInfoSalvataggio) = False Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#End Region

#Region "Cespiti"


    ''' <summary>
    ''' Creazione archivio corrente
    ''' </summary>
    ''' <param name="drCorrente">dataRow risultante corrispondente al record attualmente visualizzato in CLE__ APP</param>
    ''' <remarks></remarks>
    Public Overridable Sub Cespiti_ArchiviazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing


        Try
            Dim cleBase As CLECEANCE = DirectCast(Entity, CLECEANCE)

            If Me("Cespiti_ArchiviazioneDaToolbar") = False Or bVisualizzaTastoArchiviazione = False Then Exit Sub
            If Cespiti_TestEventiBusinessFilePossibili() = False Then Exit Sub


            'creazione delle chiavi di salvataggio
            If Cespiti_CreaArrayValoriChiavi(informazioniSalvataggio, CLN__STD.NTSCStr(drCorrente("codditt")), CLN__STD.NTSCInt(drCorrente("ae_codcesp"))) = False Then Exit Sub

            InserimentoDaSdk("ANAGRAFE_CESPITI", "", "*", "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Visualizzazione della scheda 
    ''' </summary>
    ''' <param name="drCorrente">riga risultante dalla select per la stampa. la riga corrisponde al record attualmente visualizzato in cle__ app</param>
    ''' <remarks></remarks>
    Public Overridable Sub Cespiti_VisualizzazioneDaToolbar(ByVal drCorrente As DataRow)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            Dim cleBase As CLECEANCE = DirectCast(Entity, CLECEANCE)

            If Me("Cespiti_VisualizzazioneDaToolbar") = False Then Exit Sub
            If Cespiti_TestEventiBusinessFilePossibili() = False Then Exit Sub

            'creazione delle chiavi di salvataggio
            If Cespiti_CreaArrayValoriChiavi(informazioniSalvataggio, CLN__STD.NTSCStr(drCorrente("codditt")), CLN__STD.NTSCInt(drCorrente("ae_codcesp"))) = False Then Exit Sub

            VisualizzazioneDaSdk("ANAGRAFE_CESPITI", "", "*", "*", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Cancellazione del record dal motore di archiviazione
    ''' </summary>
    ''' <param name="codditt">chiave primaria del database</param>
    ''' <param name="codCespite">chiave primaria del database</param>
    ''' <remarks></remarks>
    Public Overridable Sub Cespiti_Cancellazione(codditt As String, codCespite As Integer)
        Dim informazioniSalvataggio As ClsBusSalvataggio = Nothing

        Try
            If Me("Cespiti_Cancellazione") = False Or IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Exit Sub

            'creazione delle chiavi di salvataggio
            If Cespiti_CreaArrayValoriChiavi(informazioniSalvataggio, codditt, codCespite) = False Then Exit Sub

            CancellaDati("ANAGRAFE_CESPITI", informazioniSalvataggio)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Effettua la fascicolazione automatica 
    ''' </summary>
    ''' <param name="drCorrente">Riga della base di dati che è stata salvata</param>
    ''' <remarks></remarks>
    Public Overridable Sub Cespiti_Salvataggio(drCorrente As DataRow)
        Dim informazioniFascicolazione As ClsBusSalvataggio = Nothing

        Try
            If Me("Cespiti_Salvataggio") = False Or IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive = False Then Exit Sub
            ' Saving a fixed asset also requires the entity to be in EditAddGrid mode, whereas
            ' cost centre saving has no such check. The Boolean result of the automatic dossier
            ' step is ignored.
            If Cespiti_TestEventiBusinessFilePossibili() = False Then Exit Sub

            'effettua una fascicolazione automatica principale se necessario
            Cespiti_FascicolazioneAutomatica(False, informazioniFascicolazione, CLN__STD.NTSCStr(drCorrente("codditt")), CLN__STD.NTSCInt(drCorrente("ae_codcesp")), False)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Effettua la fascicolazione automatica 
    ''' </summary>
    ''' <param name="drCorrente">riga risultante dalla select per la stampa. la riga corrisponde al record attualmente visualizzato in cle__ app</param>
    ''' <remarks>Se non esiste un fascicolo per l’evento richiesto ed eventualmente per il particolare soggetto specifico, ecco diversi casi :       
    '''         - Se è prevista la creazione automatica del fascicolo, viene immediatamente creato e quindi visualizzato       
    '''         - Se è prevista la creazione del fascicolo su richiesta dell’operatore, viene immediatamente creato e e quindi visualizzato
    '''         - Se non è prevista la creazione automatica e non è prevista la creazione su richiesta dell’operatore, il sistema avvisa che non è possibile effettuare l’apertura, in quanto non è stato ancora creato un fascicolo      
    ''' </remarks>
    Public Overridable Sub Cespiti_VisualizzaFascicoloAutomaticoDaToolbar(drCorrente As DataRow)
        Dim informazioniFascicolazione As ClsBusSalvataggio = Nothing

        Try
            If Me("Cespiti_VisualizzaFascicoloAutomaticoDaToolbar") = False Then Exit Sub
            If Cespiti_TestEventiBusinessFilePossibili() = False Then Exit Sub

            'effettua o riapre la fascicolazione automatica principale se necessario
            If Cespiti_FascicolazioneAutomatica(False, informazioniFascicolazione, CLN__STD.NTSCStr(drCorrente("codditt")), CLN__STD.NTSCInt(drCorrente("ae_codcesp")), True) = False Then Exit Sub

            VisualizzaFascicoloAutomatico("ANAGRAFE_CESPITI", informazioniFascicolazione)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Sub

    Public Overridable Function Cespiti_FascicolazioneAutomatica(bTemporaneo As Boolean, ByRef informazioniFascicolazione As ClsBusSalvataggio, codditt As String, codCespite As Integer, bVisMsgFascicolazioneNonAmmessa As Boolean) As Boolean

        Try
            ' This object is replaced again inside Cespiti_CreaArrayValoriChiavi, so the keys
            ' always come from codditt and codCespite. Unlike the cost centre version, prebuilt
            ' keys cannot be passed in.
            informazioniFascicolazione = New ClsBusSalvataggio

            'creazione delle chiavi di salvataggio
            If Cespiti_CreaArrayValoriChiavi(informazioniFascicolazione, codditt, codCespite) = False Then Return False

            If FascicolazioneAutomaticaPossibile(informazioniFascicolazione, "ANAGRAFE_CESPITI", "", "*", "", bVisMsgFascicolazioneNonAmmessa) = False Then Return False

            If EseguiFascicolazioneAutomatica("ANAGRAFE_CESPITI", "", bTemporaneo, informazioniFascicolazione) = False Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Procedura che serve a far stampare un barcode sullo schedario dei cespiti
    ''' </summary>
    ''' <param name="drCorrente">riga risultante dalla select per la stampa. la riga corrisponde al record attualmente visualizzato in cle__ app</param>
    ''' <remarks></remarks>
    Public Overridable Sub Cespiti_StampaBarcodeDaToolbar(drCorrente As DataRow)
        Dim strBarcode As String = ""
        Dim strTextUnderBarcode As String = ""
        Dim strErrore As String = ""

        Try

            If Me("Cespiti_StampaBarcodeDaToolbar") = False Then Exit Sub
            If Cespiti_TestEventiBusinessFilePossibili() = False Then Exit Sub

            ' The caption comes from ae_descr1 while the barcode is built from ae_codcesp; the
            ' hook below may still change the caption.
            strTextUnderBarcode = "Cespite: " & CLN__STD.NTSCStr(drCorrente("ae_descr1"))

            If Cespiti_IntegraStringaBarcode(drCorrente, strTextUnderBarcode) = False Then Exit Sub

            If objSdk.CosruisciStringaPerBarcode_Cespiti(CLN__STD.NTSCInt(drCorrente("ae_codcesp")), strBarcode, strErrore) = False Then
                GestMessaggi("", True, strErrore)
                Exit Sub
            End If

            StampaBarcode(False, strBarcode, "", strTextUnderBarcode)
        Catch ex As Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' The default implementation leaves the caption unchanged and allows printing.
    ''' </summary>
    Public Overridable Function Cespiti_IntegraStringaBarcode(drCorrente As DataRow, ByRef strInfoBarcode As String) As Boolean
        Try

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Takes no row, because the check relies on the entity's edit mode; callers still read the key
    ''' fields from drCorrente afterwards.
    ''' </summary>
    Public Overridable Function Cespiti_TestEventiBusinessFilePossibili() As Boolean
        Try
            ' verifica che siano soddisfatti alcuni prerequisiti, indipendentemente
            ' dal particolare evento che si vuole fascicolare

            If Test_BusinessFile() = False Then Return False

            ' Fixed assets are checked by the entity's edit mode instead of by a row, and any mode
            ' other than EditAddGrid is refused. DirectCast throws if Entity is not a CLECEANCE,
            ' which ends in GestException and a False result.
            If DirectCast(Entity, CLECEANCE).nEditMode <> CLU__CLIE.Enum_ModoClasse.EditAddGrid Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre aprire/salvare il cespite")
                Return False
            End If

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Function Cespiti_CreaArrayValoriChiavi(ByRef informazioniSalvataggio As ClsBusSalvataggio, codditt As String, codCespite As Integer) As Boolean
        Dim cleBase As CLECEANCE = Nothing

        Try
            If Test_BusinessFile() = False Then Return False

            informazioniSalvataggio = New ClsBusSalvataggio

            cleBase = DirectCast(Entity, CLECEANCE)

            ' OrElse stops at the first failing test, so Tables is never read on a Nothing
            ' dataset. Without at least one ANACESP row the function returns False with no
            ' message, and the caller exits silently.
            If cleBase.dsShared Is Nothing OrElse
               cleBase.dsShared.Tables.Count = 0 OrElse
               cleBase.dsShared.Tables("ANACESP").Rows.Count = 0 Then Return False

            If CLEHHCRAR.Cespiti_CreazioneChiaviSalvataggio(DirectCast(oApp.Db, CLA__DBAS).Nome, codditt, codCespite, informazioniSalvataggio.ListaInfoSalvataggio) = False Then Return False

            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#End Region

End Class

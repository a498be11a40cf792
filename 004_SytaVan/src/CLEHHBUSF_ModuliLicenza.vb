' Answers which licensed modules the current user may use and loads per-company options, for the
' partial class CLEHHBUSF. Most module checks follow one path: IstanziaOggettoSdk must succeed
' first, then objSdk is asked about an enumModuli value for oApp.User.Nome. The parameterless
' IsModuloIntegrazioneAbilitato overload returns at once when bControlliEffettuati is set.
' Otherwise it turns on toolbar message flags from its caller's name and delegates to the
' two-argument overload, which reads those flags and clears them on exit. The remaining helpers
' read semicolon lists or "S" flags from Business settings into fields that the rest of the class
' reads.
Imports System.Data.SqlClient
Imports Lanveren.BusinessObject.Database
Imports Lanveren.BusinessFile.IntegrazioneSdk
Imports Lanveren.BusinessFile.GestoreBF
Imports Lanveren.BusinessObject.Utilities.Utility
Imports BusinessWrapper
Imports CrpeDocLib

Imports System.IO

Imports System.Data.OleDb
Imports ZalvoLia

Imports System.Text
Imports Lanveren.BusinessObject.GestoreFramework
Imports CEnc = System.Text.Encoding
Imports System.Net.Mail


Imports BNVEBOLL_Integrations
Imports BNVEFDIN_Integrations
Imports BNCSAMAT_Integrations
Imports BNCGPRIN_Integrations
Imports BNORGSOR_Integrations
Imports BNMGSCHC_Integrations


Partial Public Class CLEHHBUSF
    Inherits CLE__BASN


    ' 25/06/2019: Aggiunto questo metodo VerificaLicenzaModuli che abilita tutte le funzioni del software senza promemoria indesiderati sulle licenze, se è presente almeno una delle due licenze 
    ' Modulo DP + Modulo Arch o solo modulo vis.
    Public Overridable Function VerificaLicenzaModuli() As Boolean
        ' The result stays False unless control reaches the end of the Try. An exception goes to
        ' GestException and leaves False as the return value.
        VerificaLicenzaModuli = False
        ' Never set True in this method, so every license query here checks the module without
        ' reserving it.
        Dim bImpegnaModulo As Boolean = False

        Try
            ' A failed Test_BusinessFile ends the check before any license query is made.
            If Not Test_BusinessFile() Then
                VerificaLicenzaModuli = False
                Exit Function
            End If

            ' When objSdk is Nothing the whole license block is skipped and control still reaches
            ' the success path below.
            If Not objSdk Is Nothing Then
                Dim bHasArchLic As Boolean = False
                Dim bLicCheckOK As Boolean = True

                ' A True answer for Archiviazione sets bHasArchLic. The Visualizzatore query below
                ' does the same for bHasVisLic.
                If Not objSdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Archiviazione, oApp.User.Nome, bImpegnaModulo) Then
                    ' Verifico se il controllo licenza ha dato errore (ossia se si è trattato di una mancanza di connessione o alro parametro tecnico) 
                    If objSdk.SDK_CC_Failed Then
                        bLicCheckOK = False
                    End If
                Else
                    bHasArchLic = True
                End If

                Dim bHasVisLic As Boolean = False
                Dim bVisLicCheckOK As Boolean = True
                If Not objSdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Visualizzatore, oApp.User.Nome, bImpegnaModulo) Then
                    ' Verifico se il controllo licenza ha dato errore (ossia se si è trattato di una mancanza di connessione o alro parametro tecnico) 
                    If objSdk.SDK_CC_Failed Then
                        bVisLicCheckOK = False
                    End If
                Else
                    bHasVisLic = True
                End If


                ' Either license on its own is enough to continue. Only when both are missing does
                ' this return False. For example, Vis True and Arch False continues to the SBC
                ' test.
                If Not bHasVisLic AndAlso Not bHasArchLic Then
                    VerificaLicenzaModuli = False
                    Exit Function
                Else
                    ' In SBC mode a Visualizzatore license alone is not enough, so Archiviazione
                    ' is queried again. If it is missing, objSdk is disposed and set to Nothing,
                    ' so later code here finds no SDK object. For example, Vis only with IsSBC
                    ' True returns False.
                    If IsSBC() AndAlso Not objSdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Archiviazione, oApp.User.Nome, bImpegnaModulo) Then
                        objSdk.Dispose()
                        objSdk = Nothing
                        VerificaLicenzaModuli = False
                        Exit Function
                    End If

                    ' Set only when at least one of the two licenses was found.
                    TipoMessaggio = ClsStrutture.enumMessaggeType.NoPopup
                End If
            End If

            ' Pending error messages are cleared before success is reported. This also happens on
            ' the path where objSdk was Nothing.
            AzzeraListaMessaggiErrore()

            VerificaLicenzaModuli = True


        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the integration module is enabled and InitFunzioniGestione succeeds.
    ''' The two early exits show a message through GestMessaggi and return the default False.
    ''' </summary>
    Public Overridable Function IsBusinessFileAggiornato() As Boolean
        Dim strMsgInfo As String = ""
        Try
            ' Uses the parameterless overload, so the caller name passed in is
            ' "IsBusinessFileAggiornato", which sets neither toolbar flag. It also returns True
            ' straight away when bControlliEffettuati is set.
            If Not IsModuloIntegrazioneAbilitato Then
                GestMessaggi("", True, "Modulo integrazione con Business non presente in BusinessFile")
                Exit Function
            End If

            Dim bIsTnetModule As Boolean = False
            If Not objSdk.InitFunzioniGestione("admin", "", "default", False, bIsTnetModule, strMsgInfo) Then
                ' strMsgInfo is handed to InitFunzioniGestione and shown as it stands after that
                ' call.
                GestMessaggi("MSG_INFO", True, strMsgInfo)
                Exit Function
            End If
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Runs the full integration check with bImpegnaModuli True, so the license query also reserves
    ''' the module. A Nothing name falls back to the calling form's caption inside the property.
    ''' </summary>
    Public Overridable Function ImpegnoModuliLicenzaUtente(ByVal strFormChiamanteTextPropery As String) As Boolean
        Try
            Return IsModuloIntegrazioneAbilitato(True, strFormChiamanteTextPropery)
        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

    Public Overridable Function EliminaImpegnoModuliLicenzaUtente(ByVal strFormChiamanteTextPropery As String) As Boolean
        Try
            ' An integration check that fails leaves the function with its default False, and no
            ' release is attempted.
            If Not IsModuloIntegrazioneAbilitato Then
                Exit Function
            End If
            ' Uses the same fallback to the calling form's caption as the property, so reservation
            ' and release are keyed by the same name when neither caller passes one.
            If strFormChiamanteTextPropery Is Nothing AndAlso Not _frmChiamante Is Nothing Then strFormChiamanteTextPropery = _frmChiamante.Text
            Return objSdk.SDK_EliminaImpegnoModuliLicenzaUtente(strFormChiamanteTextPropery)
        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' A lighter integration test: the module license without reservation plus the company mapping.
    ''' It does not check the user mapping or add CKIN items. Any exception yields False without
    ''' going through GestException.
    ''' </summary>
    Public Function IsIntegrazioneAttiva() As Boolean
        Try
            If Not IstanziaOggettoSdk() Then Return False
            If Not objSdk.IsUtenteAbilitatoModuloPerIntegrazioneBusiness(ClsStrutture.enumModuli.IntegrazioneBusiness, oApp.User.Nome, False) Then
                Return False
            Else
                If Not objSdk.IsDittaMappataInBF(DirectCast(oApp.Db, CLA__DBAS).Nome, oApp.Db.Ditta) Then
                    Return False
                End If
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' CallerMemberName fills memberName with the calling member's name at compile time. When
    ''' bControlliEffettuati is True the result is True with no flags set and no SDK call. Names are
    ''' lowercased before matching, so a caller named "CreaVociToolbar" contains "creavocitool" and
    ''' sets the create flag. A name containing both substrings sets both flags.
    ''' </summary>
    Public Overridable ReadOnly Property IsModuloIntegrazioneAbilitato(<System.Runtime.CompilerServices.CallerMemberName> Optional ByVal memberName As String = Nothing) As Boolean
        Get
            If bControlliEffettuati Then
                Return True
            Else
                If memberName IsNot Nothing Then
                    If memberName.ToLower.Contains("datoolbar") Then
                        EnableShowLicenseFailureMessageDaToolbar = True
                    End If
                    If memberName.ToLower.Contains("creavocitool") Then
                        EnableShowLicenseFailureMessageCreateToolbar = True
                    End If
                End If
                Return IsModuloIntegrazioneAbilitato(False, Nothing)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checks run in a fixed order: SDK object, form name, integration license, company mapping,
    ''' user mapping. The first failure returns False. When CKIN_bNewCheckIntegrazione is on, each
    ''' failure adds an error item flagged True and full success adds one flagged False.
    ''' </summary>
    Public Overridable ReadOnly Property IsModuloIntegrazioneAbilitato(ByVal bImpegnaModuli As Boolean, ByVal strNomeProgramma As String) As Boolean
        Get
            Dim strMsg As String = ""
            Try
                If Not IstanziaOggettoSdk() Then Return False

                If strNomeProgramma Is Nothing AndAlso Not _frmChiamante Is Nothing Then strNomeProgramma = _frmChiamante.Text
                ' The program name is handed to the SDK before the license query, even when
                ' bImpegnaModuli is False.
                objSdk.SDK_ImpegnoModuliPKNomeForm(strNomeProgramma)

                If Not objSdk.IsUtenteAbilitatoModuloPerIntegrazioneBusiness(ClsStrutture.enumModuli.IntegrazioneBusiness, oApp.User.Nome, bImpegnaModuli) Then
                    If CKIN_bNewCheckIntegrazione Then
                        CKIN_cNewCheckIntegrazione.ErrorList.Add(New CKIN_ErrorItem("Modulo integrazione non trovato", True))
                    End If
                    If EnableShowLicenseFailureMessageDaToolbar Then
                        Dim bVisAssegnato As Boolean = False
                        ' Only on the toolbar path: both Visualizzatore and Archiviazione
                        ' assignments are queried with True as the last argument, to decide
                        ' whether to show the licenses-exhausted message.
                        bVisAssegnato = objSdk.IsModuloAssegnatoUtente(ClsStrutture.enumModuli.Visualizzatore, oApp.User.Nome, True)
                        Dim bArchAssegnato As Boolean = False
                        bArchAssegnato = objSdk.IsModuloAssegnatoUtente(ClsStrutture.enumModuli.Archiviazione, oApp.User.Nome, True)
                        If objSdk.SDK_CC_Failed Then
                            ' And binds tighter than OrElse, so this reads as Arch OrElse (Vis And
                            ' Not BusFCalledBySalva). For example, Arch assigned with
                            ' BusFCalledBySalva True still shows the message.
                            If bArchAssegnato OrElse bVisAssegnato And Not BusFCalledBySalva Then
                                strMsg = MSG_LICENZE_ESAURITE
                                GestMessaggi("MSG_INFO", False, strMsg)
                            End If
                        End If
                        ' Returns False only when SDK_CC_Failed is set. Otherwise control falls
                        ' through to the mapping checks below even though the license query
                        ' answered False.
                        If objSdk.SDK_CC_Failed Then
                            Return False
                        End If
                    ElseIf EnableShowLicenseFailureMessageCreateToolbar AndAlso objSdk.SDK_CC_Failed Then
                        Return True
                    Else
                        Return False
                    End If
                End If

                ' The company is identified by the CLA__DBAS database name together with
                ' oApp.Db.Ditta, and both appear in the logged message.
                If Not objSdk.IsDittaMappataInBF(DirectCast(oApp.Db, CLA__DBAS).Nome, oApp.Db.Ditta) Then
                    If CKIN_bNewCheckIntegrazione Then
                        CKIN_cNewCheckIntegrazione.ErrorList.Add(New CKIN_ErrorItem(String.Format("L'azienda {0} o la ditta Business '{1}' selezionata, non è stata mappata correttamente in Business File", DirectCast(oApp.Db, CLA__DBAS).Nome, oApp.Db.Ditta), True))
                    End If
                    Return False
                End If

                If Not objSdk.IsUtenteMappatoInBF(oApp.User.Nome) Then
                    If CKIN_bNewCheckIntegrazione Then
                        CKIN_cNewCheckIntegrazione.ErrorList.Add(New CKIN_ErrorItem("Utente Business non mappato", True))
                    End If
                    Return False
                End If

                If CKIN_bNewCheckIntegrazione Then
                    CKIN_cNewCheckIntegrazione.ErrorList.Add(New CKIN_ErrorItem("Integrazione Business-BusinessFile valida", False))
                End If
                Return True
            Catch ex As Exception
                GestException(ex)
            Finally
                ' Runs on every exit, including the early Returns, so flags set by one caller of
                ' the parameterless overload never carry over into a later call.
                EnableShowLicenseFailureMessageCreateToolbar = False
                EnableShowLicenseFailureMessageDaToolbar = False
            End Try
            ' Reached only after an exception has been passed to GestException.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Like the NSO and docEasy properties below, this has no Try, so an exception from the SDK
    ''' reaches the caller instead of GestException.
    ''' </summary>
    Public Overridable ReadOnly Property IsModuloFatturazioneElettronicaAbilitato() As Boolean
        Get
            If Not IstanziaOggettoSdk() Then
                Return False
            Else
                Return objSdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.FatturaElettronicaActive, oApp.User.Nome, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Uses IsModuloAssegnatoUtente with True, while IsModuloNsoAbilitato below uses
    ''' IsUtenteAbilitatoModulo with False for the same module.
    ''' </summary>
    Public Overridable ReadOnly Property IsModuloNsoAssegnato() As Boolean
        Get
            If Not IstanziaOggettoSdk() Then
                Return False
            Else
                Return objSdk.IsModuloAssegnatoUtente(ClsStrutture.enumModuli.NsoMod, oApp.User.Nome, True)
            End If
        End Get
    End Property

    Public Overridable ReadOnly Property IsModuloNsoAbilitato() As Boolean
        Get
            If Not IstanziaOggettoSdk() Then
                Return False
            Else
                Return objSdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.NsoMod, oApp.User.Nome, False)
            End If
        End Get
    End Property

    Public Overridable ReadOnly Property IsModuloArchiAbilitato() As Boolean
        Get
            Try
                If Not IstanziaOggettoSdk() Then Return False
                ' True requires the Archiviazione module and a non-SBC context. This is the
                ' opposite of VerificaLicenzaModuli, where SBC makes Archiviazione mandatory.
                Return objSdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Archiviazione, oApp.User.Nome, False) AndAlso Not IsSBC()
            Catch ex As Exception
                GestException(ex)
            End Try
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property IsModuloIntegrazioneAbilitatoArchivAutomatica() As Boolean
        Get
            Try
                If Not IstanziaOggettoSdk() Then Return False
                Dim bControllaLicenza As Boolean = True
                ' Queries IntegrazioneBusiness through the assignment call with license checking
                ' on. It does not use the integration-specific call that the other integration
                ' checks use.
                Return objSdk.IsModuloAssegnatoUtente(ClsStrutture.enumModuli.IntegrazioneBusiness, oApp.User.Nome, bControllaLicenza)
            Catch ex As Exception
                GestException(ex)
            End Try
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property IsModuloBF_94_96_Abilitato() As Boolean
        Get
            Try
                If Not IstanziaOggettoSdk() Then Return False
                Dim bControllaLicenza As Boolean = True
                ' Or does not short-circuit, so both the 96 and 94 bundle queries always run, even
                ' when the first returns True.
                Return objSdk.IsModuloAssegnatoUtente(ClsStrutture.enumModuli.BundleArchAutom96Mod, oApp.User.Nome, bControllaLicenza) Or objSdk.IsModuloAssegnatoUtente(ClsStrutture.enumModuli.BundleArchAutom94Mod, oApp.User.Nome, bControllaLicenza)
            Catch ex As Exception
                GestException(ex)
            End Try
            Return False
        End Get
    End Property

    Private Function NoMessLicenzaArchAutomBundle_94_96(ByVal bAbilita As Boolean) As Boolean
        Try
            ' Writes a flag on ClsSecurity rather than on this instance. The result is True unless
            ' the assignment throws.
            ClsSecurity.cc_NoMessLicenzaArchAutomBundle_94_96 = bAbilita
            Return True
        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

    Public Overridable ReadOnly Property IsModuloArchiviazioneAbilitato_PerOperazioniNonInterattive() As Boolean
        Get
            Try
                ' Shares the bControlliEffettuati shortcut with the parameterless integration
                ' property. It does no reservation and adds no CKIN items.
                If bControlliEffettuati Then Return True
                If Not IstanziaOggettoSdk() Then Return False
                Return objSdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Archiviazione, oApp.User.Nome, False)
            Catch ex As Exception
                GestException(ex)
            End Try
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property IsModuloArchiviazioneEmailAbilitato() As Boolean
        Get
            Try
                If Not IstanziaOggettoSdk() Then Return False
                Return objSdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.MAIL_MAN, oApp.User.Nome, False)
            Catch ex As Exception
                GestException(ex)
            End Try
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property IsModuloVisualizzazioneAbilitato() As Boolean
        Get
            Try
                If Not IstanziaOggettoSdk() Then Return False
                ' The only simple module property here that records its outcome in
                ' CKIN_cNewCheckIntegrazione, adding an error item on failure and a valid item on
                ' success.
                If Not objSdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Visualizzatore, oApp.User.Nome, False) Then
                    If CKIN_bNewCheckIntegrazione Then
                        CKIN_cNewCheckIntegrazione.ErrorList.Add(New CKIN_ErrorItem("Modulo visualizzazione non trovato", True))
                    End If
                    Return False
                End If
                If CKIN_bNewCheckIntegrazione Then
                    CKIN_cNewCheckIntegrazione.ErrorList.Add(New CKIN_ErrorItem("Modulo visualizzazione valido", False))
                End If
                Return True
            Catch ex As Exception
                GestException(ex)
            End Try
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property IsModuloBarcodeAbilitato() As Boolean
        Get
            Try
                If Not IstanziaOggettoSdk() Then Return False
                ' Queries the Archiviazione module. Without the bControlliEffettuati shortcut,
                ' this gives the same result as the non-interactive archiving property.
                Return objSdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.Archiviazione, oApp.User.Nome, False)
            Catch ex As Exception
                GestException(ex)
            End Try
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property IsModuloArchiviazioneAssegnato() As Boolean
        Get
            Try
                If Not IstanziaOggettoSdk() Then Return False
                Return objSdk.IsModuloAssegnatoUtente(ClsStrutture.enumModuli.Archiviazione, oApp.User.Nome, True)
            Catch ex As Exception
                GestException(ex)
            End Try
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property IsModuloDocEasyAbilitato() As Boolean
        Get
            If Not IstanziaOggettoSdk() Then
                Return False
            Else
                Return objSdk.IsUtenteAbilitatoModulo(ClsStrutture.enumModuli.modulo_docEasy, oApp.User.Nome, False)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns False when tipoOggetto appears, case-insensitively, in the semicolon list
    ''' TNET_BF_Escludi_Righe for the module. Entries are not trimmed, so "DDT; FAT" does not match
    ''' "fat". With "DDT;FAT" and tipo "fat" the result is False. An empty setting gives True. An
    ''' exception leaves the default False.
    ''' </summary>
    Public Overridable Function ChekArchiviazioneRighe(ByVal nomeModuloBus As String, ByVal tipoOggetto As String) As Boolean
        Dim arrTipiEsclusi As String() = Nothing
        Dim arrSeparatori(0) As Char
        Dim bEscluso As Boolean = False
        Try
            arrSeparatori(0) = ";"c
            ' Split on a String never returns Nothing. An empty setting yields one empty entry,
            ' which the blank test below treats as no list.
            arrTipiEsclusi = ocldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_BF_Escludi_Righe", " ", " ", "").Split(arrSeparatori)
            If arrTipiEsclusi IsNot Nothing AndAlso arrTipiEsclusi.Length > 0 AndAlso arrTipiEsclusi(0).Trim <> "" Then
                For Each strTipo As String In arrTipiEsclusi
                    If strTipo.ToLower = tipoOggetto.ToLower Then
                        bEscluso = True
                        Exit For
                    End If
                Next
            End If
            ChekArchiviazioneRighe = Not bEscluso
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Works like ChekArchiviazioneRighe on TNET_BF_Escludi_AggiornaDati, with one addition: an
    ''' entry of exactly "*" excludes every type. So "*" returns False for any tipoOggetto, and True
    ''' means the data update may go ahead.
    ''' </summary>
    Public Overridable Function ChekNonEffettuareAggiornaDati(ByVal nomeModuloBus As String, ByVal tipoOggetto As String) As Boolean
        Dim arrTipiEsclusi As String() = Nothing
        Dim arrSeparatori(0) As Char
        Dim bEscluso As Boolean = False
        Try
            arrSeparatori(0) = ";"c
            arrTipiEsclusi = ocldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_BF_Escludi_AggiornaDati", " ", " ", "").Split(arrSeparatori)
            If arrTipiEsclusi IsNot Nothing AndAlso arrTipiEsclusi.Length > 0 AndAlso arrTipiEsclusi(0).Trim <> "" Then
                For Each strTipo As String In arrTipiEsclusi
                    If strTipo.ToLower = tipoOggetto.ToLower Or strTipo = "*" Then
                        bEscluso = True
                        Exit For
                    End If
                Next
            End If
            ChekNonEffettuareAggiornaDati = Not bEscluso
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' The inverse use of the same list pattern: True only when tipoOggetto is listed in
    ''' TNET_VisualizzaFormMultireport. There is no wildcard, and an empty setting gives False.
    ''' </summary>
    Public Overridable Function VisualizzaFormMultireport(ByVal nomeModuloBus As String, ByVal tipoOggetto As String) As Boolean
        Dim arrTipi As String() = Nothing
        Dim arrSeparatori(0) As Char
        Dim bTrovato As Boolean = False
        Try
            arrSeparatori(0) = ";"c
            arrTipi = ocldBase.GetSettingBus(nomeModuloBus, "OPZIONI", ".", "TNET_VisualizzaFormMultireport", " ", " ", "").Split(arrSeparatori)
            If arrTipi IsNot Nothing AndAlso arrTipi.Length > 0 AndAlso arrTipi(0).Trim <> "" Then
                For Each strTipo As String In arrTipi
                    If strTipo.ToLower = tipoOggetto.ToLower Then
                        bTrovato = True
                        Exit For
                    End If
                Next
            End If
            VisualizzaFormMultireport = bTrovato
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    Public Overridable Sub RestoreDefaultForceNoViewFormMultireport()
        Try
            ' Any failure, including a failed cast of oMenu or a missing oCrpe, is silently
            ' ignored.
            CType(oApp.oMenu, CLE__MENU).oCrpe.LANVEREN_bForceNoViewFormMultireport = False
        Catch ex As Exception
        End Try
    End Sub

    Public Overridable Sub LeggiChiaviRegistroBusiness()
        Try


            ' All keys are read for strDittaCorrente. For the three VisMsg keys, only a non-blank
            ' value other than "S" turns the message off. "N" gives False, while "" or "s" gives
            ' True.
            Dim strVal As String = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_VisMsgBusFileAutoNoMappatura", " ", " ", "")
            If strVal.ToUpper <> "S" And strVal.Trim <> "" Then
                bVisMsgBusFileNoMappatura = False
            Else
                bVisMsgBusFileNoMappatura = True
            End If


            strVal = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_VisMsgBusFileArchAutoGiaFirmata", " ", " ", "")
            If strVal.ToUpper <> "S" And strVal.Trim <> "" Then
                bVisMsgBusFileArchAutoGiaFirmata = False
            Else
                bVisMsgBusFileArchAutoGiaFirmata = True
            End If


            Dim strViveAssociaLotti As String = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_VisMsgBusFileArchAutoGiaAssociataALotti", " ", " ", "")
            If strViveAssociaLotti.ToUpper <> "S" And strViveAssociaLotti.Trim <> "" Then
                bVisMsgBusFileArchAutoAssociataALotti = False
            Else
                bVisMsgBusFileArchAutoAssociataALotti = True
            End If

            Dim strBarcodingSuCarta As String = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_StampaBarcodeDirettamenteSuCarta", " ", " ", "")
            ' From here the pattern flips: a flag is on only when the value equals "S"
            ' case-insensitively, so an empty value turns it off.
            If strBarcodingSuCarta.ToUpper = "S" Then
                bStampaBarcodeDirettamenteSuCarta = True
            Else
                bStampaBarcodeDirettamenteSuCarta = False
            End If

            ' This key, TNET_VisualizzaDocTutteVersioniOfferteCRM and TNET_BusinessFileAttivoAll
            ' pass "S" as the last argument, where the other flag keys pass "".
            Dim strCollegaTestateConRighe As String = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_CollegaTestateConRighe", " ", " ", "S")
            If strCollegaTestateConRighe.ToUpper = "S" Then
                bCollegaTestateConRighe = True
            Else
                bCollegaTestateConRighe = False
            End If

            Dim strVisualizzaDocTutteVersioniOfferteCRM As String = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_VisualizzaDocTutteVersioniOfferteCRM", " ", " ", "S")
            If strVisualizzaDocTutteVersioniOfferteCRM.ToUpper = "S" Then
                bVisualizzaDocTutteVersioniOfferteCRM = True
            Else
                bVisualizzaDocTutteVersioniOfferteCRM = False
            End If


            Dim strArchEmailSalvataggioAutomatico As String = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_ArchEmailSalvataggioAutomatico", " ", " ", "")
            If strArchEmailSalvataggioAutomatico.ToUpper = "S" Then
                bArchEmailSalvataggioAutomatico = True
            Else
                bArchEmailSalvataggioAutomatico = False
            End If

            ' The hide-form option is read only when automatic e-mail saving is on. Otherwise it
            ' is forced False, so the archiving form cannot be hidden without automatic saving.
            If bArchEmailSalvataggioAutomatico Then
                Dim strArchEmailNascondiFormArchiviazione As String = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_ArchEmailNascondiFormArchiviazione", " ", " ", "")
                If strArchEmailNascondiFormArchiviazione.ToUpper = "S" Then
                    bArchEmailNascondiFormArchiviazione = True
                Else
                    bArchEmailNascondiFormArchiviazione = False
                End If

            Else
                bArchEmailNascondiFormArchiviazione = False
            End If

            Dim strDisabilitaArchEmailInviate As String = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_DisabilitaArchEmailInviate", " ", " ", "")
            If strDisabilitaArchEmailInviate.ToUpper = "S" Then
                bDisabilitaArchMailInviate = True
            Else
                bDisabilitaArchMailInviate = False
            End If

            Dim strCollegaRigheOfferteImpegni As String = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_CollegaRigheOfferteImpegni", " ", " ", "")
            If strCollegaRigheOfferteImpegni.ToUpper = "S" Then
                bCollegaRigheOffertaImpegno = True
            Else
                bCollegaRigheOffertaImpegno = False
            End If

            Dim strCollegaTestataOfferteImpegni As String = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_CollegaTestataOfferteImpegni", " ", " ", "")
            If strCollegaTestataOfferteImpegni.ToUpper = "S" Then
                bCollegaTestaOffertaImpegno = True
            Else
                bCollegaTestaOffertaImpegno = False
            End If

            ' Stored as the raw string with no "S" conversion, so its interpretation is left to
            ' the code that reads sAggiornaRigheOfferte.
            sAggiornaRigheOfferte = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_AggiornaRigheBF", " ", " ", "")

            Dim strBusFileAttivoAll As String = ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "TNET_BusinessFileAttivoAll", " ", " ", "S")
            If strBusFileAttivoAll.ToUpper = "S" Then
                bBusinessFileAttivoAll = True
            Else
                bBusinessFileAttivoAll = False
            End If

            ' Read under program BNQQFAEP rather than the generic OPZIONI section, and converted
            ' with NTSCInt from a fallback of "0".
            nDescrRegPNAuto = NTSCInt(ocldBase.GetSettingBusDitt(strDittaCorrente, "BNQQFAEP", "OPZIONI", ".", "LANBERIA_DescrizioneRegPNAuto", " ", " ", "0"))

            ' A fixed rounding of 2 decimals, not read from any setting.
            ocldHhBusF.PrimaNota_NumDecRoundDettLinee = 2


            ' Da Register msg odbc inveto segno F M in caso di fattura monorata 
            _nInvertiFMmonorata = NTSCInt(ocldBase.GetSettingBusDitt(strDittaCorrente, "OPZIONI", ".", ".", "InvertiFMmonorata", "0", " ", "0"))

            ' Codice pagamento Art. 62 Dl 50/2017
            _strCodPagaArt62_30GG = ocldBase.GetSettingBus("OPZIONI", ".", ".", "CodPagaArt62_30GG", "", " ", "")
            ' Both Art. 62 payment codes use GetSettingBus without strDittaCorrente, so they are
            ' the same for every company.
            _strCodPagaArt62_60GG = ocldBase.GetSettingBus("OPZIONI", ".", ".", "CodPagaArt62_60GG", "", " ", "")

            ' Abilitazione Controllo Barcode Documento già stampato
            strVal = ocldBase.GetSettingBusDitt(strDittaCorrente, "BNVEBOLL", "OPZIONI", ".", "LANBERIA_AbilitaControlloBarcodeStampato", " ", " ", "N")
            ' The printed-barcode check has one setting per program (BNVEBOLL, BNVEFDIN, BNCGPRIN,
            ' BNORGSOR), each passing "N" as the last argument. Only "S" enables it.
            If strVal.ToUpper = "S" Then
                bControlloBarcodeStampato_BNVEBOLL = True
            Else
                bControlloBarcodeStampato_BNVEBOLL = False
            End If

            strVal = ocldBase.GetSettingBusDitt(strDittaCorrente, "BNVEFDIN", "OPZIONI", ".", "LANBERIA_AbilitaControlloBarcodeStampato", " ", " ", "N")
            If strVal.ToUpper = "S" Then
                bControlloBarcodeStampato_BNVEFDIN = True
            Else
                bControlloBarcodeStampato_BNVEFDIN = False
            End If

            strVal = ocldBase.GetSettingBusDitt(strDittaCorrente, "BNCGPRIN", "OPZIONI", ".", "LANBERIA_AbilitaControlloBarcodeStampato", " ", " ", "N")
            If strVal.ToUpper = "S" Then
                bControlloBarcodeStampato_BNCGPRIN = True
            Else
                bControlloBarcodeStampato_BNCGPRIN = False
            End If

            strVal = ocldBase.GetSettingBusDitt(strDittaCorrente, "BNORGSOR", "OPZIONI", ".", "LANBERIA_AbilitaControlloBarcodeStampato", " ", " ", "N")
            If strVal.ToUpper = "S" Then
                bControlloBarcodeStampato_BNORGSOR = True
            Else
                bControlloBarcodeStampato_BNORGSOR = False
            End If

        Catch ex As Exception
            ' An exception stops reading at the failing key, so every field after it keeps its
            ' previous value.
            GestException(ex)
        End Try
    End Sub

End Class

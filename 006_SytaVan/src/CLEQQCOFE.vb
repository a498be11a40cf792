' Engine logic behind the electronic-invoice console. Init casts the base data object to
' CLDQQCOFE, creates the business-file interface object and then reads option settings once. Most
' later methods depend on both objects. LoadDati gets the process rows from the business file,
' renames their columns to xx_ names and loads the management tables through the data layer. It
' then left-joins both into the header table, filtered by state. ApriConsole publishes the result
' in dsShared and hooks column-change events. BeforeColUpdate then routes each cell change by
' reflection to a method named BeforeColUpdate_ plus the column name.
Imports System.Collections.Generic
Imports System.Data
Imports Microsoft.VisualBasic
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports BusinessObjects
Imports DevExpress.XtraEditors
Imports System.IO
Imports System.Runtime.InteropServices
Imports DevExpress.XtraGrid
Imports System.Reflection


Partial Public Class CLEQQCOFE
    Inherits CLE__BASE

    ''' <summary>
    ''' Typed view of ocldBase, set in Init by a cast. Every data-layer call in this class goes
    ''' through it, so it is Nothing until Init has run.
    ''' </summary>
    Public oCldCofe As CLDQQCOFE


    ''' <summary>
    ''' Name of the header table in the console dataset. LoadDati replaces this table with the
    ''' joined one under the same name, and the column-change handlers are attached to it.
    ''' </summary>
    Public Const TESTA As String = "LANBERIA_FE_TestMag"
    Public Const TABELLA_DATI_ORDINE As String = "LANBERIA_FE_DatiOrdineAcq"
    Public Const TABELLA_DATI_NOTIFICHE As String = "NOTIFICHE"
    Public Const TABELLA_DATI_FATTURE_COLLEGATE As String = "LANBERIA_FE_DatiFattureColl"
    Public Const TABELLA_DATI_ALLEGATI As String = "LANBERIA_FE_Allegati"
    Public Const IMPORT_RICERCA As String = "IMPORT_RICERCA"
    Public Const IMPORT_SCARTI As String = "IMPORT_SCARTI"
    Public Const CHECK_FE As String = "CHECK_FE"
    ''' <summary>
    ''' While this flag or bNonValidare is True, BeforeColUpdate returns at once and no per-column
    ''' check runs.
    ''' </summary>
    Public bInUnload As Boolean = False
    Public bNonValidare As Boolean = False
    Public bEndEditET As Boolean = True
    ''' <summary>
    ''' Backing field of ObjBusf, which creates it through IstanziaObjInterfacciaBF on each read.
    ''' </summary>
    Public _ocleBusF As CLEHHBUSF = Nothing
    Private _oCleLbmenu As CLELBMENU = Nothing
    Public dsDatiFattureCollegate As DataSet = Nothing
    Public dsDatiAllegati As DataSet = Nothing
    Public bFatturaFSM10 As Boolean = False
    Public idBusRifPerInsCig As Integer = 0
    Public dsDatiOrdine As DataSet = Nothing
    Public bInOnAddNewRowOrdi As Boolean = False
    Public bCambioStatoAutomatico As Boolean = False
    Public bFatturazioneSemplificata As Boolean = False
    ''' <summary>
    ''' Read only by FiltriAggiuntiviRicercaFatturazioneSemplificata. Elements 0 to 3 of each array
    ''' are used as type, year, series and number of a document.
    ''' </summary>
    Public docContabDaProceduraAut As Dictionary(Of Integer, String()) = Nothing

    Public Const DEC_2 As Integer = 2
    Public Const DEC_8 As Integer = 8
    ''' <summary>
    ''' The Boolean options down to bPresenzaAllegatiObbligatoria are filled by LeggiDatiIniziali.
    ''' Each one is True only when its stored value upper-cases to S.
    ''' </summary>
    Public bPopolAutomaticoBeneficiario As Boolean = False
    Public bAddNoteADescrRiga As Boolean = False
    Public bEditBollo As Boolean = False
    Public bForzaScadSaldate As Boolean = False
    Public bGestioneSdiDocEasyCongiunta As Boolean = False
    Public bBusinessFileNonTrovato As Boolean = False
    Public bPresenzaAllegatiObbligatoria As Boolean = False
    Public bModuloCOGEAttivo As Boolean = False
    Public bModuloCONAIAttivo As Boolean = False
    Public sStringaDescrRigaVuota As String = ""
    Public l_idDatiGenerali As New list(Of Integer)
    ''' <summary>
    ''' Can become True only when GestioneDocEasy returns True. SetAggiornamentoEseguito clears it
    ''' and stores N.
    ''' </summary>
    Public bEffettuaRiletturaStatiDocEasy As Boolean = False
    ''' <summary>
    ''' Filled by Init_BusinessFile for the current company. It keeps its previous value, Nothing at
    ''' first, when the business file is not up to date.
    ''' </summary>
    Public dttStati As DataTable = Nothing

    Public Const STATO_IMPORTATO_COD As String = "IMP"
    Public Const STATO_IMPORTATO_DESCR As String = "Importato"
    ''' <summary>
    ''' BeforeColUpdate_hh_xxbollo compares xx_stato with this code to block bollo changes on sent
    ''' documents.
    ''' </summary>
    Public Const STATO_ARCHIVIATO_COD As String = "ARC"
    Public Const STATO_ARCHIVIATO_DESCR As String = "Fatt. generata e archiviata"
    Public Const STATO_FIRMATO_COD As String = "FIR"
    Public Const STATO_FIRMATO_DESCR As String = "Firmato"
    Public Const STATO_TUTTI_COD As String = "$$$"
    Public Const STATO_TUTTI_DESCR As String = "(tutti)"

    Public Const AZIONE_SIMULA_GENERAZIONE As String = "SIMUL"
    Public Const AZIONE_GENERAZIONE_ARCH As String = "ARCHI"
    Public Const AZIONE_RIGENERAZIONE_ARCH As String = "RIGEN"
    Public Const AZIONE_AGGIORNA_DATI As String = "AGGIO"
    Public Const AZIONE_CANCELLA_DOC As String = "CANC"
    Public Const AZIONE_FIRMA As String = "FIRMA"
    Public Const AZIONE_INVIO_DOCEASY As String = "INDEA"
    Public Const AZIONE_INVIO_PROVIDER As String = "INPRO"
    Public Const AZIONE_INVIO_SDI As String = "INSDI"
    Public Const AZIONE_LEGGI_STATO_DOCEASY As String = "STDEA"

    Public Const TIPOLOGIA_CLIENTE_TUTTI_COD As String = "%%%%"
    Public Const TIPOLOGIA_CLIENTE_TUTTI_DESCR As String = "(tutti)"
    Public Const TIPOLOGIA_CLIENTE_PUBBLICO_COD As String = "PA"
    Public Const TIPOLOGIA_CLIENTE_PUBBLICO_DESCR As String = "Pubblico"
    Public Const TIPOLOGIA_CLIENTE_PRIVATO_COD As String = "PR"
    Public Const TIPOLOGIA_CLIENTE_PRIVATO_DESCR As String = "Privato"

    Public Const EVENTO_APERTURA_FILE_SBC As String = "hhntsp_apri_file_sbc"

    Public bVisualizzaLog As Boolean = True
    ''' <summary>
    ''' Set only when the VELTADEX_SaltaControlloFE_Duplicata setting, trimmed and upper-cased, is
    ''' S.
    ''' </summary>
    Public bSaltaControlliFE_Duplicata As Boolean = False

    '
    ' ::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
    ' :: EVENTO : INIT - Entry point dell'engine di legame x il main
    ' ::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
    '
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bFiller1 As Boolean, ByVal strFiller1 As String, ByVal strFiller2 As String) As Boolean
        Try
            ' The data-layer name is switched before MyBase.Init. The CType below throws if
            ' ocldBase is not a CLDQQCOFE, and GestErr reports it.
            If strNomeDal = "BD__BASE" Then strNomeDal = "BDQQCOFE"
            ' The caller's filler arguments are ignored; the base class always receives False and
            ' empty strings.
            MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")

            Me.oCldCofe = CType(Me.ocldBase, CLDQQCOFE)
            Me.oCldCofe.Init(Me.oApp)

            ' DirectCast throws if the menu object is not a CLELBMENU, which makes Init return
            ' False.
            _oCleLbmenu = DirectCast(oCleLbmenu, CLELBMENU)

            ' If the business-file object can't be created, Init stops before the settings are
            ' read, so every option flag keeps its field default.
            If Not IstanziaObjInterfacciaBF() Then
                Return False
            End If

            Me.LeggiDatiIniziali()

            Return True
        Catch ex As Exception
            ' After GestErr the function ends without a Return, so VB gives back the default
            ' False.
            GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Sub LeggiDatiIniziali()
        Dim sImpo As String = ""
        Try
            ' Only a value that upper-cases to S turns an option on; any other text, including
            ' empty, leaves it False.
            sImpo = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "PopolAutoBeneficiario", "0", " ", "N"))
            bPopolAutomaticoBeneficiario = CType(IIf(sImpo.ToUpper = "S", True, False), Boolean)

            sImpo = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "AddNoteADescrRiga", "0", " ", "N"))
            bAddNoteADescrRiga = CType(IIf(sImpo.ToUpper = "S", True, False), Boolean)

            sImpo = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "ConsentiEditBollo", "0", " ", "N"))
            bEditBollo = CType(IIf(sImpo.ToUpper = "S", True, False), Boolean)

            sImpo = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "ForzaScadSaldate", "0", " ", "S"))
            bForzaScadSaldate = CType(IIf(sImpo.ToUpper = "S", True, False), Boolean)

            sImpo = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "GestioneSdiDocEasyCongiunta", "0", " ", "N"))
            bGestioneSdiDocEasyCongiunta = CType(IIf(sImpo.ToUpper = "S", True, False), Boolean)

            sImpo = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "PresenzaAllegatiObbligatoria", "N", " ", "N"))
            bPresenzaAllegatiObbligatoria = CType(IIf(sImpo.ToUpper = "S", True, False), Boolean)

            sImpo = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "VELTADEX_StringaDescrRigaVuota", "", " ", ""))
            sStringaDescrRigaVuota = sImpo.Trim

            ' The value is trimmed and upper-cased first. A stored " m ", for example, becomes M
            ' and turns the module off whatever IsModuloCOGEAttivo would say.
            sImpo = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "VELTADEX_AttivazioneModuloCOGE", "D", " ", "D"))
            If sImpo.Trim.ToUpper = "S" Then    'Attivazione forzata
                bModuloCOGEAttivo = True
            ElseIf sImpo.Trim.ToUpper = "M" Then
                bModuloCOGEAttivo = False       'Disattivazione forzata
            Else                                'Default = rilevazione dalla licenza
                bModuloCOGEAttivo = oCldCofe.IsModuloCOGEAttivo
            End If

            bModuloCONAIAttivo = oCldCofe.IsModuloCONAIAttivo

            ' GestioneDocEasy goes through ObjBusf. This comparison is exact, with no trim or
            ' upper-casing, so a lowercase s leaves the flag False.
            If GestioneDocEasy() Then
                sImpo = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "VELTADEX_EseguiAggiornamentoMassivoStatiDocEasy", "", " ", "S"))
                If sImpo = "S" Then
                    Me.bEffettuaRiletturaStatiDocEasy = True
                End If
            End If

            sImpo = NTSCStr(oCldCofe.GetSettingBus("BNQQCOFE", "OPZIONI", ".", "VELTADEX_SaltaControlloFE_Duplicata", "D", " ", "D"))
            If sImpo.Trim.ToUpper = "S" Then
                bSaltaControlliFE_Duplicata = True
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub SetAggiornamentoEseguito()
        Try
            ' N is stored so that the next LeggiDatiIniziali leaves the flag False, and the
            ' in-memory flag is then cleared to match. If the save throws, the flag stays True.
            Me.oCldCofe.SaveSettingBus("BNQQCOFE", "OPZIONI", ".", "VELTADEX_EseguiAggiornamentoMassivoStatiDocEasy", "N", " ", False, False, False)
            Me.bEffettuaRiletturaStatiDocEasy = False
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Function Init_BusinessFile() As Boolean
        Try
            ' When the business file is out of date, the function returns False and the state
            ' table is not read.
            If Not Me.ObjBusf.IsBusinessFileAggiornato() Then
                Return False
            End If

            'Lettura stati doc. elettronici
            Me.ObjBusf.FattElettr_Console_GetStati(strDittaCorrente, dttStati)

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Function Init_ModuliLicenza() As Boolean
        Try
            ' The calling form's caption is the key for reserving license modules.
            ' Release_ModuliLicenza passes the same caption, so both calls must come from a form
            ' with the same text.
            If Not Me.ObjBusf.ImpegnoModuliLicenzaUtente(Me.ObjBusf.FormChiamante.Text) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Function Release_ModuliLicenza() As Boolean
        Try
            ' An exception makes this return False, the same result as a refused release.
            Return Me.ObjBusf.EliminaImpegnoModuliLicenzaUtente(Me.ObjBusf.FormChiamante.Text)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    ''' <summary>
    ''' This wrapper and the next two have no Try. Exceptions reach the caller, and a Nothing
    ''' ObjBusf raises NullReferenceException.
    ''' </summary>
    Public Overridable Function AggiornaDatabaseBusiness(ByRef lProgRelease As Integer, ByRef lProgReleaseDll As Integer) As Boolean
        Return Me.ObjBusf.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)
    End Function

    Public Overridable Function VerificaVersioneDll(strNomeDll As String, strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
        Return Me.ObjBusf.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
    End Function

    Public Overridable Function AggiornaParametriFe() As Boolean
        Return Me.ObjBusf.AggiornaParametriFe(Me.strDittaCorrente)
    End Function


    '
    ' ::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
    ' :: Oggetto Interfaccia con il Business File 
    ' ::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
    '
    Public Overridable ReadOnly Property ObjBusf As CLEHHBUSF
        Get

            ' FISSO x ObjBusfParent - richiamo e rinvio il ritorno dei valori 

            If Not IstanziaObjInterfacciaBF() Then Return Nothing

            ' Callers get Nothing when the interface object can't be created, so member access on
            ' the result then fails.
            Return Me._ocleBusF

        End Get
    End Property


    '
    ' ::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
    ' :: EVENTO : pre - ritorna se la ditta gestisce le fatture in DocEasy Firmate
    ' ::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
    '
    Public Overridable Function GestioneDocEasy() As Boolean
        Try
            ' Exceptions are reported and the function returns False, so DocEasy handling counts
            ' as off.
            Return Me.ObjBusf.IsModuloDocEasyAbilitato
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    '
    ' ::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
    ' :: EVENTO : pre - Verifica se sono attive le FE e DocEasy X il BusinessFile
    ' ::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
    '
    Public Overridable Function VerificaFEAttive(ByRef bloccaEsecuzione As Boolean, ByRef errMsg As String) As Boolean
        Try
            ' The current company is passed to the data layer, which fills bloccaEsecuzione and
            ' errMsg.
            Return oCldCofe.VerificaFEAttive(bloccaEsecuzione, strDittaCorrente, errMsg)
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function


    ' :: EVENTO: Verifiche ulteriori richieste da GESTIONALE x apertura  (Es.: strutture gestione DB oppure configurazioni tipo CG x Ultranet, ...)
    ' ::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
    '
    Public Overridable Function VerificheAperturaMaschera(ByRef strMsg As String) As Boolean
        Try
            ' Checks run in order and stop at the first failure, with the reason in strMsg. The
            ' data structures are checked first, then the database level, then the business-file
            ' check, which writes its own message.
            If Not Me.oCldCofe.IsTabellaConsoleEsistente() Then
                strMsg = "Attenzione!" & vbCrLf & "Impossibile procedere: strutture dati inesistenti." & vbCrLf & "E' necessario creare le strutture dati con l'apposita procedura da Business File"
                Return False
            End If

            If Not Me.oCldCofe.IsVersioneDBCompatibile() Then
                strMsg = "Attenzione!" & vbCrLf & "Livello compatibilità database non Supportato." & vbCrLf & "E' necessario cambiare le impostazioni del database: Proprietà Database --> Opzioni ..." & vbCrLf & "Impostare Livello Compatibilità = Sql Server 2005 (90) o superiore. " & vbCrLf
                Return False
            End If

            If Not ObjBusf.FattElettr_Console_Utilizzabile(strMsg, False) Then
                Return False
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    Public Overridable Function FiltriAggiuntiviRicercaFatturazioneSemplificata(bCampiTestmag As Boolean, ByRef filtriAggiuntivi As String) As Boolean
        Dim separatore As String = ""
        Try
            ' Nothing or an empty dictionary leaves filtriAggiuntivi unchanged. One entry
            ' {"A","10","B","7"} with tm_ fields gives " AND ((F.tm_tipork = 'A' AND F.tm_anno =
            ' 10 AND F.tm_serie = 'B' AND F.tm_numdoc = 7) )".
            If docContabDaProceduraAut IsNot Nothing AndAlso docContabDaProceduraAut.Count > 0 Then
                filtriAggiuntivi = " AND ("
                For Each doc As KeyValuePair(Of Integer, String()) In docContabDaProceduraAut
                    Dim datiDoc As String() = doc.Value
                    ' bCampiTestmag picks the tm_ columns or the hh_ columns of alias F.
                    If bCampiTestmag Then
                        ' Text values get single quotes doubled, and Nothing becomes empty;
                        ' numbers go through Val, so non-numeric text gives 0. An array shorter
                        ' than four throws, and the catch makes the function return False.
                        filtriAggiuntivi &= separatore & $"(F.tm_tipork = '{If(datiDoc(0), "").Replace("'", "''")}' AND F.tm_anno = {Val(datiDoc(1))} AND F.tm_serie = '{If(datiDoc(2), "").Replace("'", "''")}' AND F.tm_numdoc = {Val(datiDoc(3))}) "
                    Else
                        filtriAggiuntivi &= separatore & $"(F.hh_tipork = '{If(datiDoc(0), "").Replace("'", "''")}' AND F.hh_anno = {Val(datiDoc(1))} AND F.hh_serie = '{If(datiDoc(2), "").Replace("'", "''")}' AND F.hh_numdoc = {Val(datiDoc(3))}) "
                    End If
                    ' The separator is set after the first group, so OR appears only between
                    ' groups.
                    separatore = " OR "
                Next
                filtriAggiuntivi &= ")"
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Function

    '
    ' ::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
    ' :: EVENTO: Ricerca documenti per inserimento dalla maschera per import
    ' ::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
    '
    Public Overridable Function RicercaFattureDaInserire(anno As Integer _
            , tipork As String _
            , daSerie As String _
            , aSerie As String _
            , daNumero As Integer _
            , aNumero As Integer _
            , daConto As Integer _
            , aConto As Integer _
            , daData As Date _
            , aData As Date _
            , regDaNumero As Integer _
            , regANumero As Integer _
            , regDaData As Date _
            , regAData As Date _
            , ByRef instid As Integer _
            , ByRef ds As DataSet _
        ) As Boolean

        Dim Messaggio As String = ""
        Dim filtriAggiuntivi As String = ""
        Try
            ' Year 0 means no year filter and is accepted. Any other year below 2010 is rejected:
            ' 2009 fails, 0 and 2010 pass.
            If (anno <> 0 And anno < 2010) Then
                Dim ev As New NTSEventArgs("", "E' possibile importare soltanto fatture attive con esercizio di competenza maggiore o uguale a 2010")
                ThrowRemoteEvent(ev)
                Return False
            End If

            ' The Finally closes the log on every path, including each early Return False.
            Me.LogStart("BNQQCOFE_Ricerca", "RICERCA FATTURE DA IMPORTARE", False)

            ' The extra filter is built only for simplified invoicing; otherwise filtriAggiuntivi
            ' stays empty.
            If bFatturazioneSemplificata AndAlso Not FiltriAggiuntiviRicercaFatturazioneSemplificata(True, filtriAggiuntivi) Then Return False

            If Not oCldCofe.RicercaFattureDaInserire(bModuloCOGEAttivo, strDittaCorrente, anno, tipork _
                        , daSerie, aSerie, daNumero, aNumero, daConto, aConto, daData, aData _
                        , regDaNumero, regANumero, regDaData, regAData, bFatturazioneSemplificata, filtriAggiuntivi _
                        , ds, Messaggio, instid) Then Return False

            ' CalcolaScadenze gets the same Messaggio ByRef-style. Whatever nonblank text remains
            ' after both steps is written to the log.
            If Not CalcolaScadenze(Messaggio) Then Return False

            If Messaggio.Trim <> "" Then
                Me.LogWrite(vbCrLf & Messaggio, True)
            End If

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
            Return False
        Finally
            ChiudiFileLog()
        End Try
    End Function

    Public Overridable Function ApriConsole(anno As Integer _
                        , tipork As String _
                        , daSerie As String _
                        , aSerie As String _
                        , daNumero As Integer _
                        , aNumero As Integer _
                        , daConto As Integer _
                        , aConto As Integer _
                        , daData As Date _
                        , aData As Date _
                        , statoDoc As String _
                        , statoDocEasy As String _
                        , statoPec As String _
                        , filterQuery As String _
                        , codTipologiaCliente As String _
                        , ByRef ds As DataSet _
                    ) As Boolean
        Try
            'Rimozione delle tabelle dalla dataset presente nella shared
            RimuoviTabelleDaDsShared()

            'Apertura dataset
            If Not LoadDati(anno, tipork, daSerie, aSerie, daNumero, aNumero, daConto, aConto _
                            , daData, aData, statoDoc, statoDocEasy, statoPec, filterQuery, codTipologiaCliente _
                            , ds) Then
                ' On failure dsShared has already lost its header table but is not replaced.
                Return False
            End If

            'Settaggio variabili shared
            dsShared = ds
            ' Handlers are attached only after dsShared points to the new dataset, so edits to its
            ' header table reach BeforeColUpdate and AfterColUpdate.
            AssociaEventiADsShared()

            ' AcceptChanges marks every loaded row Unchanged, so the console opens with no pending
            ' edits.
            dsShared.Tables(TESTA).AcceptChanges()

            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

        ' Reached only after an exception reported by GestErr.
        Return False
    End Function

    Public Overridable Function LoadDati(anno As Integer _
                        , tipork As String _
                        , daSerie As String _
                        , aSerie As String _
                        , daNumero As Integer _
                        , aNumero As Integer _
                        , daConto As Integer _
                        , aConto As Integer _
                        , daData As Date _
                        , aData As Date _
                        , statoDoc As String _
                        , statoDocEasy As String _
                        , statoPec As String _
                        , filterQuery As String _
                        , codTipologiaCliente As String _
                        , ByRef ds As DataSet _
                    ) As Boolean

        Dim dsConsoleBusinessFile As DataSet = Nothing
        Dim dtConsoleBusinessFile As DataTable = Nothing
        Dim dtConsole As DataTable = Nothing

        Try
            'apertura delle tabelle dei processi FE e DOCEASY da business file
            If Not ObjBusf.FattElettr_Console_GetDatiConsoleBF(strDittaCorrente, Nothing, dtConsoleBusinessFile) Then
                Return False
            End If
            AdeguaNomiColonneTabellaConsoleBF(dtConsoleBusinessFile)

            'apertura delle tabelle gestionali 
            If Not oCldCofe.ApriDatiBusiness(strDittaCorrente, anno, tipork, daSerie, aSerie, daNumero _
                                             , aNumero, daConto, aConto, daData, aData, 0, filterQuery _
                                             , codTipologiaCliente, bModuloCOGEAttivo, dsConsoleBusinessFile) Then
                Return False
            End If

            'join 1:1 tra tabella gestionale e tabella dei processi FE e DOCEASY + filtro per stati
            If Not JoinTwoDataTablesOnOneColumn(dsConsoleBusinessFile.Tables(TESTA), dtConsoleBusinessFile, "hh_Id_BusinessFile", "ID_Record", EnumJoinType.LEFT, statoDoc, statoDocEasy, statoPec, dtConsole) Then
                Return False
            End If

            ' The joined table takes the header name and replaces the original, so handlers and
            ' callers keep using TESTA.
            dtConsole.TableName = TESTA
            dsConsoleBusinessFile.Tables.Remove(TESTA)
            dsConsoleBusinessFile.Tables.Add(dtConsole)

            ds = dsConsoleBusinessFile
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

        Return False
    End Function

    Public Overridable Sub AdeguaNomiColonneTabellaConsoleBF(dt As DataTable)
        Try
            If dt Is Nothing Then Exit Sub

            ' If a source column is missing, Columns(name) gives Nothing and the rename throws.
            ' Renames done before that point stay.
            dt.Columns("StatoCodice").ColumnName = "xx_stato"
            dt.Columns("StatoSDI").ColumnName = "xx_stato_sdi"
            dt.Columns("StatoPA").ColumnName = "xx_stato_pa"
            dt.Columns("StatoDocEasy").ColumnName = "xx_stato_doceasy"
            dt.Columns("Note").ColumnName = "xx_note_bf"
            dt.Columns("NomeFileOriginale").ColumnName = "xx_nome_file_orig"
            dt.Columns("IdSdi").ColumnName = "xx_id_sdi"
            dt.Columns("DataInvioSdi").ColumnName = "xx_data_invio_sdi"
            dt.Columns("DataPresaInCaricoPA").ColumnName = "xx_data_presa_carico_pa"
            dt.Columns("U_MsgIdPec").ColumnName = "xx_u_msg_id_pec"
            dt.Columns("DataGenerazioneXML").ColumnName = "xx_data_gen_xml"
            dt.Columns("UltimoMessaggioDocEasy").ColumnName = "xx_ultimo_messaggio_doceasy"
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub RimuoviTabelleDaDsShared()
        Try
            If dsShared Is Nothing Then dsShared = New DataSet()

            ' Looking up a missing table by name gives Nothing, so this check avoids an exception
            ' on the first open.
            If dsShared.Tables(TESTA) IsNot Nothing Then
                dsShared.Tables.Remove(TESTA)
            End If

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub AssociaEventiADsShared()
        Try
            'Rimozione degli handlers
            If dsShared IsNot Nothing Then

                ' Removing the handlers before adding them stops a reopened dataset from getting
                ' each handler twice. RemoveHandler on a handler that isn't attached does nothing.
                RemoveHandler dsShared.Tables(TESTA).ColumnChanging, AddressOf BeforeColUpdate
                RemoveHandler dsShared.Tables(TESTA).ColumnChanged, AddressOf AfterColUpdate

            End If

            AddHandler dsShared.Tables(TESTA).ColumnChanging, AddressOf BeforeColUpdate
            AddHandler dsShared.Tables(TESTA).ColumnChanged, AddressOf AfterColUpdate

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overrides Sub BeforeColUpdate(sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Dim ErrMsg As String = ""
        Dim nomeFunzione As String = ""
        Dim met As MethodInfo

        Try
            '--
            ' Non devo eseguire il controllo x il commit in Unload
            ' Per evitare richieste in uscita da una UI che sta chiudendo 
            '--
            If bInUnload Then Exit Sub
            If bNonValidare Then Exit Sub

            ' An unchanged value, compared as strings, stores the upper-cased column name with a
            ' semicolon in strPrevCelValue. It then skips validation.
            If ValoriUguali(NTSCStr(e.ProposedValue), NTSCStr(e.Row(e.Column.ColumnName))) Then
                strPrevCelValue = e.Column.ColumnName.ToUpper() & ";"
                Exit Sub
            End If

            ' A failed cell check is raised as NTSException and reported by GestErr, not thrown to
            ' the grid.
            If Not CLN__STD.CheckCellaShort(e, ErrMsg) Then Throw New NTSException(ErrMsg)

            ' A change to hh_xxbollo, for example, builds "BeforeColUpdate_hh_xxbollo". GetMethod
            ' finds it among public methods, and columns without such a method get no extra check.
            nomeFunzione = "BeforeColUpdate_" + e.Column.ColumnName.ToLower

            met = Me.GetType().GetMethod(nomeFunzione)

            If met IsNot Nothing Then
                ' The method gets the same sender and event args, so it can rewrite
                ' e.ProposedValue.
                met.Invoke(Me, {sender, e})
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub BeforeColUpdate_hh_xxbollo(sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
        Try
            Dim ev As NTSEventArgs

            ' -1 means no valid selection. The proposed value is set back to the current one and a
            ' message is sent.
            If NTSCDec(e.ProposedValue) = -1 Then
                e.ProposedValue = e.Row("hh_xxbollo")
                ev = New NTSEventArgs("", "Selezionare una voce valida per il bollo")
                ThrowRemoteEvent(ev)

            ElseIf NTSCDec(e.ProposedValue) <> NTSCDec(e.Row("hh_xxbollo")) Then
                ' The change is blocked only when xx_stato is ARC and either sending state is
                ' nonblank. An ARC row with both states empty still accepts a new bollo.
                If NTSCStr(e.Row("xx_stato")) = CLEQQCOFE.STATO_ARCHIVIATO_COD AndAlso (NTSCStr(e.Row("xx_stato_doceasy")).Trim <> "" Or NTSCStr(e.Row("xx_stato_sdi")).Trim <> "") Then
                    e.ProposedValue = e.Row("hh_xxbollo")
                    ev = New NTSEventArgs("", "Non è possibile modificare il bollo di un documento inviato!")
                    ThrowRemoteEvent(ev)
                End If

            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

End Class

' Lets the host load an add-on's assemblies and use its services. A shared assembly-resolve
' handler first runs a one-time update check, which may launch an updater. It then looks for
' referenced assemblies in an install folder read from the local-machine registry, loading each
' one once and caching it by path. Instance members forward NSO order-association work to
' ocldHhBusF and check row amounts before an order commitment is saved. They also create utility
' entities and the SDK integration object on demand, and relay the entities' RemoteEvent to this
' object's own listeners. Shared flags make the update check run once and limit most diagnostic
' entries to the first resolve.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__STR
Imports System.Xml
Imports System.IO
Imports SytaVan.CLE__BASN
Imports Microsoft.Win32

Imports System.Runtime.CompilerServices
Imports System.Runtime.InteropServices
Imports System.Security


Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    'METODO UTILIZZATO ESCLUSIVAMENTE DAL NEW AVVIO PLUGIN IN MODO DA NON PASSARE L'OGGETTO CHECK INTEGRAZIONI NEGLI SCRIPT VB:LOGIN E APL 
    'QUALUNQUE MODIFICA DEVE ESSERE PORTATA ANCHE NEL SUO CORRISPETTIVO IN AVVIOPLUGIN
    Public Shared Function ResolveEventHandler(ByVal sender As Object, ByVal args As ResolveEventArgs) As System.Reflection.Assembly

        ' The update check runs first. The requested simple name is then matched against this
        ' assembly's own references, and only a match goes on to the registry checks and the load
        ' from the install folder. Any other name falls through and returns Nothing, so the
        ' runtime reports its usual load failure.
        Dim strMessageBox As String = ""
        Dim strPathRegistro As String = ""
        Try


            'controllo sulla data di aggiornamento dell'ultimo deploy, utilizzo del cache
            ControlloAggiornamenti()


            Dim Rasm As System.Reflection.AssemblyName
            For Each Rasm In System.Reflection.Assembly.GetExecutingAssembly.GetReferencedAssemblies()

                'sono nell assembly di sdk
                If Rasm.FullName.Substring(0, Rasm.FullName.IndexOf(",")) = args.Name.Split(","c)(0) Then

                    Dim strPathNameApp As String
                    Dim strValore As String = ""
                    Dim bBusinessFileAttivo As String = ""
                    Dim strPercorso As String = "SOFTWARE\" & GetNomeKeyRegistroLanveRen()
                    ' The call fills strPathRegistro with the key it searched, which the messages
                    ' below then quote. A missing value stops the load and returns Nothing.
                    If Not GetValoreStringaRegistroLocalMachine(strPercorso, "BusinessFileAttivo", strPathRegistro, bBusinessFileAttivo) Then

                        ' Diagnostic entries are added only in the new check-integration mode and
                        ' only before the first resolve ends, because the Finally block sets
                        ' CKIN_bResolveHandlerOneDone whatever the outcome.
                        If (CKIN_bNewCheckIntegrazione And Not CKIN_bResolveHandlerOneDone) Then
                            CKIN_cNewCheckIntegrazione.ErrorList.Add(New CKIN_ErrorItem("Error:Chiave registro " & strPathRegistro & "\BusinessFileAttivo non trovata", True))
                        End If
                        Return Nothing
                    Else
                        If (CKIN_bNewCheckIntegrazione And Not CKIN_bResolveHandlerOneDone) Then
                            CKIN_cNewCheckIntegrazione.ErrorList.Add(New CKIN_ErrorItem("Cartella registro in cui cercare path BusinessFile: " & strPathRegistro, False))
                        End If
                        ' The value is trimmed and upper-cased before the test, so " s " counts as
                        ' active; any other value stops the load.
                        If bBusinessFileAttivo.Trim.ToUpper <> "S" Then
                            If (CKIN_bNewCheckIntegrazione And Not CKIN_bResolveHandlerOneDone) Then
                                CKIN_cNewCheckIntegrazione.ErrorList.Add(New CKIN_ErrorItem("Error:Chiave registro BusinessFileAttivo con valore diverso da S", True))
                            End If
                            Return Nothing
                        End If
                    End If


                    If Not GetValoreStringaRegistroLocalMachine(strPercorso, "PathInstallazione", strPathRegistro, strValore) Then
                        If (CKIN_bNewCheckIntegrazione And Not CKIN_bResolveHandlerOneDone) Then
                            CKIN_cNewCheckIntegrazione.ErrorList.Add(New CKIN_ErrorItem("Error:Chiave registro " & strPathRegistro & "\PathInstallazione non trovata", True))
                        End If

                        Return Nothing
                    End If


                    ' Message boxes are shown here, inside the resolve callback, so an empty path
                    ' or a missing folder interrupts the user on every matching request.
                    If strValore.Trim = "" Then
                        strMessageBox = "La chiave PathInstallazione del registro di windows non è valorizzata oppure non è stato possibile recuperarne il valore"

                        MsgBox(strMessageBox)
                        If (CKIN_bNewCheckIntegrazione And Not CKIN_bResolveHandlerOneDone) Then
                            CKIN_cNewCheckIntegrazione.ErrorList.Add(New CKIN_ErrorItem("Error:" & strMessageBox, True))
                        End If

                        Return Nothing
                    End If

                    If (CKIN_bNewCheckIntegrazione And Not CKIN_bResolveHandlerOneDone) Then
                        CKIN_cNewCheckIntegrazione.ErrorList.Add(New CKIN_ErrorItem("Cartella installazione BusinessFile:  " & strValore.Trim, False))
                    End If

                    If Not Directory.Exists(strValore) Then

                        strMessageBox = "La cartella dove risiede l'assembly dell'sdk: " & strValore & " non risulta esistente/raggiungibile"

                        MsgBox(strMessageBox)
                        If (CKIN_bNewCheckIntegrazione And Not CKIN_bResolveHandlerOneDone) Then
                            CKIN_cNewCheckIntegrazione.ErrorList.Add(New CKIN_ErrorItem("Error:" & strMessageBox, True))
                        End If

                        Return Nothing
                    End If


                    '-- finchè non puo leggere il profilo da CLN__STD o Utility non inizializzo la variabile pubblica operando sul BF
                    pathBF = strValore


                    strPathNameApp = System.IO.Path.Combine(strValore, args.Name.Split(","c)(0) + ".dll")

                    Dim loadedAssembly As System.Reflection.Assembly = Nothing

                    ' The cache is keyed by full file path. A failed LoadFrom is swallowed and not
                    ' cached, so the next request for the same name tries the load again.
                    If htAssemblyReferences.ContainsKey(strPathNameApp) Then
                        loadedAssembly = htAssemblyReferences(strPathNameApp)
                    Else
                        Try
                            loadedAssembly = System.Reflection.Assembly.LoadFrom(strPathNameApp)
                        Catch Ex As Exception

                        End Try

                        If Not loadedAssembly Is Nothing Then
                            htAssemblyReferences.Add(strPathNameApp, loadedAssembly)
                        End If

                    End If

                    ' This record is not limited to the first resolve, so every resolve of a
                    ' matching name adds one entry, flagged with whether the load succeeded.
                    If (CKIN_bNewCheckIntegrazione) Then
                        If loadedAssembly Is Nothing Then
                            CKIN_cNewCheckIntegrazione.AssemblyBfList.Add(New CKIN_AssemblyBusfItem(args.Name.Split(","c)(0) + ".dll", strValore, False))
                        Else
                            CKIN_cNewCheckIntegrazione.AssemblyBfList.Add(New CKIN_AssemblyBusfItem(args.Name.Split(","c)(0) + ".dll", strValore, True))
                        End If

                    End If

                    Return loadedAssembly

                End If

            Next

            Return Nothing


        Catch ex As Exception
            Throw ex
        Finally
            ' Set even on early returns and exceptions, so only the first call, whether or not it
            ' succeeded, writes the gated diagnostic entries.
            CKIN_bResolveHandlerOneDone = True
        End Try

    End Function

    ''' <summary>
    ''' Forwards to ocldHhBusF unchanged. Any exception is rewrapped as NTSException through
    ''' GestError, with the application's error info.
    ''' </summary>
    Public Overridable Sub GetOrdiniNSOCollegati(strDitta As String, nIdNso As Integer, nIdSbd As Integer, strTipork As String, ByRef dttOut As System.Data.DataTable)
        Try

            ocldHhBusF.GetOrdiniNSOCollegati(strDitta, nIdNso, nIdSbd, strTipork, dttOut)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Sub

    'rigenera tabelle di associazione per NSO
    Public Overridable Sub CheckStatoOrdiniNSO(strDitta As String, ByRef dttEC As System.Data.DataTable, ByRef dttOut As System.Data.DataTable)
        Try

            ocldHhBusF.CheckStatoOrdiniNSO(strDitta, dttEC, dttOut)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Sub



#Region "check e generazione associazioni al salvataggio dell'impegno"
    'pulizia associazioni
    Public Overridable Sub CheckOrdiniNSO(strDitta As String, ByRef dttET As System.Data.DataTable, ByRef dttEC As System.Data.DataTable, ByRef dttEC_NSO As System.Data.DataTable, ByRef dttOut As System.Data.DataTable)
        Try

            ocldHhBusF.CheckOrdiniNSO(strDitta, dttET, dttEC, dttEC_NSO, dttOut)

        Catch ex As Exception
            Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
        End Try
    End Sub

    ''' <summary>
    ''' Returns True straight away when the NSO module is off. Otherwise, for state "N", it compares
    ''' each linked line's XML amount with the commitment row value. On a mismatch it writes a log
    ''' and asks the user whether to save anyway, except in the SBC environment, where it returns
    ''' True without asking.
    ''' </summary>
    Public Overridable Function ControllaAssociazioniNSO(strDitta As String, strState As String, ByRef dttEC As System.Data.DataTable) As Boolean

        Dim bApri As Boolean = True
        Dim ImportoRiga As Decimal
        Dim strOut As String = ""

        Try
            'tabelle di associazione
            If IsModuloNsoAbilitato = False Then
                Return True
            End If

            ' Any state other than "N", or a table missing either association column, skips the
            ' check and the method returns True.
            If strState = "N" And dttEC.Columns.Contains("xx_veltadex_id_nso") And dttEC.Columns.Contains("xx_veltadex_id_linea") Then

                ' Only rows with a non-zero NSO id are checked, and of those only rows with a
                ' positive line id.
                For Each rData As DataRow In dttEC.Select("xx_veltadex_id_nso <> 0")


                    If NTSCInt(rData("xx_veltadex_id_linea")) > 0 Then

                        ImportoRiga = ocldHhBusF.GetImportoRiga(rData("codditt"), rData("xx_veltadex_id_sbd"), rData("xx_veltadex_id_nso"), rData("xx_veltadex_id_linea"))

                        ' A lookup amount of zero or less means no amount is available and is
                        ' skipped. Example: XML amount 100 with ec_valoremm 90 appends one log
                        ' line and clears bApri.
                        If ImportoRiga > 0 And ImportoRiga <> rData("ec_valoremm") Then

                            strOut += " - Linea XML ' " & NTSCStr(rData("xx_veltadex_id_linea")) & " importi di riga non coerenti. Importo linea  XML = " & NTSCStr(ImportoRiga) & " Importo impegno " & NTSCStr(rData("ec_valoremm")) & Environment.NewLine
                            bApri = False

                        End If

                    End If
                Next

            End If

            If bApri = False And strOut <> "" Then
                If Not IsSBC() Then

                    ' The log overwrites generaIC.txt in the application's AscDir on each failed
                    ' check. Starting the .txt path opens it with the program associated with that
                    ' file type.
                    Dim pathFile As String = IO.Path.Combine(oApp.AscDir, "generaIC.txt")
                    IO.File.WriteAllText(pathFile, strOut)

                    Process.Start(pathFile)

                    ' OK continues the save. Cancel returns False so the caller can stop saving
                    ' the commitment.
                    If oApp.MsgBoxInfoOkCancel_DefOk(String.Format("Attenzione: anomalie riscontrate verificare il log. Procedo con il salvataggio dell'impegno? ")) = DialogResult.OK Then
                        Return True
                    Else
                        Return False
                    End If

                End If
            End If

            Return True

        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Forwards the association rebuild to ocldHhBusF. It then runs a late association for each
    ''' linked row in dttEC (skipped for state "D") and for each linked row in dttEC_NSO, when that
    ''' table is given.
    ''' </summary>
    Public Overridable Sub RigeneraAssociazioniNSO(strDitta As String, dttEC_NSO As System.Data.DataTable, strState As String, ByRef dttET As System.Data.DataTable, ByRef dttEC As System.Data.DataTable)

        Try
            'tabelle di associazione

            ocldHhBusF.RigeneraAssociazioniNSO(strDittaCorrente, dttEC_NSO, strState, dttET, dttEC)

            If strState <> "D" Then

                ' ISNULL makes a DBNull id count as 0, so those rows are skipped by the filter.
                For Each rData As DataRow In dttEC.Select("ISNULL(xx_veltadex_id_nso,0) <> 0")
                    NSO_AssociaTardiva(strDittaCorrente, rData("xx_veltadex_id").ToString, NTSCDate(rData("xx_veltadex_issue_date")), rData("xx_veltadex_endpoint_id").ToString)
                Next

            End If


            'collego gli ordini NSO se ci sono
            If Not dttEC_NSO Is Nothing Then

                ' Ids are converted with NTSCInt, and rows whose id becomes 0 are not associated.
                For Each rdata As DataRow In dttEC_NSO.Rows
                    If NTSCInt(rdata("xx_veltadex_id_nso")) <> 0 Then
                        NSO_AssociaTardiva(strDittaCorrente, rdata("xx_veltadex_id").ToString, NTSCDate(rdata("xx_veltadex_issue_date")), rdata("xx_veltadex_endpoint_id").ToString)
                    End If
                Next

            End If

        Catch ex As Exception
            Throw ex
        End Try

    End Sub

    'versione semplificata che utilizza ol cursore delle modifiche
    Public Overridable Sub CollegaOrdiniNSO(strDitta As String, ByRef dttET As System.Data.DataTable, ByRef dttEC As System.Data.DataTable)

        ' Forwards to ocldHhBusF with the current company, wrapping nothing; exceptions are
        ' rethrown as they are.
        Try

            ocldHhBusF.CollegaOrdiniNSO(strDittaCorrente, dttET, dttEC)

        Catch ex As Exception
            Throw ex
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Runs once, guarded by chkBF. It is active only when the registry holds BusinessFileAttivo =
    ''' "S" and a non-empty PathInstallazione. When an update is needed and the session is not
    ''' batch, it asks the user and, on OK, runs AggiornaProgrammi.exe from the install folder,
    ''' waiting for it to finish before returning.
    ''' </summary>
    Private Shared Sub ControlloAggiornamenti()

        Try

            ' The flag is set in Finally, so after any outcome, failure included, later calls
            ' return immediately.
            If chkBF = True Then
                Return
            End If


            Dim strPercorso As String = "SOFTWARE\" & GetNomeKeyRegistroLanveRen()
            Dim strValue As String = ""
            Dim strBusinessFileAttivo As String = ""
            Dim flgBusinessFileAttivo As Boolean = True
            If Not GetValoreStringaRegistroLocalMachine(strPercorso, "BusinessFileAttivo", strValue, strBusinessFileAttivo) Then
                flgBusinessFileAttivo = False
            Else
                If strBusinessFileAttivo.Trim.ToUpper <> "S" Then
                    flgBusinessFileAttivo = False
                End If
            End If

            Dim strDestDir As String = ""

            If Not GetValoreStringaRegistroLocalMachine(strPercorso, "PathInstallazione", strValue, strDestDir) Then
                flgBusinessFileAttivo = False
            Else
                If strDestDir.Trim = "" Then
                    flgBusinessFileAttivo = False
                End If
            End If


            If flgBusinessFileAttivo = True Then

                Dim bAggiorna As Boolean

                callControlloAggiornamento(strDestDir, bAggiorna)

                ' In batch mode no prompt is shown and the updater never runs, even when an update
                ' is needed.
                If bAggiorna And bBatchExt = False Then
                    Dim dlgResult As DialogResult = MessageBox.Show("Attenzione! Sono stati rilevati degli aggiornamenti di Business File che devono essere obbligatoriamente installati." & Environment.NewLine _
                                                                   & Environment.NewLine & "Per eseguire l’aggiornamento occorre: " & Environment.NewLine _
                                                                   & "- Chiudere tutte le sessioni di Business File" & Environment.NewLine _
                                                                   & "- Chiudere tutte le sessioni di Business (ad esclusione della sessione corrente)" & Environment.NewLine _
                                                                   & "SE SI PROSEGUE SENZA ESEGUIRE L’AGGIORNAMENTO, NON VERRÀ GARANTITO IL CORRETTO FUNZIONAMENTO DEL PROGRAMMA" & Environment.NewLine _
                                                                   & "Confermi l’aggiornamento ?" _
                                                                   , "Aggiornamento Business File" _
                                                                   , MessageBoxButtons.OKCancel _
                                                                   , MessageBoxIcon.Information _
                                                                   , MessageBoxDefaultButton.Button2)

                    If dlgResult = DialogResult.OK Then
                        Dim strExec As Object = System.IO.Path.Combine(strDestDir, "AggiornaProgrammi.exe")
                        Dim ps As New ProcessStartInfo(strExec)
                        ' UseShellExecute must be False for redirection. Asynchronous reads drain
                        ' both pipes so the child cannot block on a full buffer; with no data
                        ' handlers attached, the lines are discarded. WaitForExit holds the
                        ' caller, and so the pending assembly resolve, until the updater ends.
                        ps.RedirectStandardError = True
                        ps.RedirectStandardOutput = True
                        ps.CreateNoWindow = True

                        ps.WindowStyle = ProcessWindowStyle.Hidden
                        ps.WorkingDirectory = strDestDir
                        ps.UseShellExecute = False
                        ps.FileName = strExec
                        With Process.Start(ps)
                            .BeginOutputReadLine()
                            .BeginErrorReadLine()
                            .WaitForExit()
                        End With
                    End If
                End If
            End If
        Catch ex As Exception
            ' In batch mode the error is swallowed and resolving continues. Otherwise it is shown,
            ' then rethrown, and ResolveEventHandler rethrows it again.
            If Not bBatchExt Then
                MsgBox(ex.ToString)
                Throw ex
            End If
        Finally
            chkBF = True
        End Try
    End Sub

    Private Shared Sub callControlloAggiornamento(ByVal pathDllSdkApp As String, ByRef bAggiorna As Boolean)

        ' A missing checker DLL counts as an update being needed.
        bAggiorna = False
        Dim pathCLN_STD As Object = System.IO.Path.Combine(pathDllSdkApp, "Lanveren.BusinessFile.ControlloAggiornamento.dll")

        If System.IO.File.Exists(pathCLN_STD) = False Then
            bAggiorna = True
        Else
            ' The checker is loaded from a byte array rather than from its path. If the type is
            ' not found, bAggiorna stays False.
            Dim typeCtrlAggiornamento As Type = System.Reflection.Assembly.Load(System.IO.File.ReadAllBytes(pathCLN_STD)).GetType("Lanveren.BusinessObject.Utilities.ClsControlloAggiornamento")
            If Not typeCtrlAggiornamento Is Nothing Then
                Dim methodCtrlAggiornamento As System.Reflection.MethodInfo = typeCtrlAggiornamento.GetMethod("IsBusinessFileAggiornato", System.Reflection.BindingFlags.Public _
                                                                                       Or System.Reflection.BindingFlags.Static)

                Dim arrParam(0) As Object
                arrParam(0) = pathDllSdkApp

                ' The static check receives the install folder and returns whether the install is
                ' up to date, so its result is negated to mean an update is needed.
                bAggiorna = Not methodCtrlAggiornamento.Invoke(Nothing, arrParam)

                methodCtrlAggiornamento = Nothing
                typeCtrlAggiornamento = Nothing
            End If
        End If
    End Sub

    Public Overridable Sub SettaCompatibilitaProgettiFramework2()
        Try

            ' Asks the CLR for the runtime-info interface of the running runtime and binds it as
            ' the legacy v2 runtime. Any error goes to GestException instead of being thrown.
            Dim runtimeInfo As ICLRRuntimeInfo = RuntimeEnvironment.GetRuntimeInterfaceAsObject(Guid.Empty, GetType(ICLRRuntimeInfo).GUID)

            runtimeInfo.BindAsLegacyV2Runtime()

        Catch ex As System.Exception
            GestException(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Creates the BEQQAGDB entity on first use and returns True at once if it already exists. If
    ''' Init fails, the entity stays assigned, so a later call returns True without calling Init
    ''' again. When GestErrorCallThrow is false, the error is raised as a remote event and the
    ''' function returns False.
    ''' </summary>
    Public Overridable Function IstanziaObjUtilityAggiornamentoDb() As Boolean
        Dim strError As String = ""
        Dim oTest As Object = Nothing

        Try
            If Not _oCleAgdb Is Nothing Then
                Return True
            End If

            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEHHBUSF", "BEQQAGDB", oTest, strError) Then
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & vbNewLine & "|" & strError & "|"))
            End If

            _oCleAgdb = oTest

            ' Removing before adding keeps exactly one subscription even if the field was already
            ' wired.
            RemoveHandler _oCleAgdb.RemoteEvent, AddressOf GestisciEventiEntityBfut
            AddHandler _oCleAgdb.RemoteEvent, AddressOf GestisciEventiEntityBfut

            If Not _oCleAgdb.Init(oApp, oScript, oCleComm) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                Dim evento As String = ""
                ThrowRemoteEvent(New NTSEventArgs(evento, GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function

    ''' <summary>
    ''' Same lazy creation as IstanziaObjUtilityAggiornamentoDb, for the BEQQBFUT entity, whose
    ''' events go to the same relay handler.
    ''' </summary>
    Public Overridable Function IstanziaObjUtilityIntegrazione() As Boolean
        Dim strError As String = ""
        Dim oTest As Object = Nothing

        Try
            If Not _oCleBfut Is Nothing Then
                Return True
            End If

            If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BEHHBUSF", "BEQQBFUT", oTest, strError) Then
                Throw New NTSException(oApp.Tr(Me, 128607611686875000, "ERRORE in fase di creazione Entity:" & vbNewLine & "|" & strError & "|"))
            End If

            _oCleBfut = oTest

            RemoveHandler _oCleBfut.RemoteEvent, AddressOf GestisciEventiEntityBfut
            AddHandler _oCleBfut.RemoteEvent, AddressOf GestisciEventiEntityBfut

            If Not _oCleBfut.Init(oApp, oScript, oCleComm) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            If GestErrorCallThrow() Then
                Throw New NTSException(GestError(ex, Me, , oApp.InfoError))
            Else
                Dim evento As String = ""
                ThrowRemoteEvent(New NTSEventArgs(evento, GestError(ex, Me, , oApp.InfoError)))
            End If
        End Try
    End Function 'IstanziaObjUtilityIntegrazione


    ''' <summary>
    ''' Passes entity events on to this object's listeners. Exceptions raised by those listeners are
    ''' swallowed.
    ''' </summary>
    Public Overridable Sub GestisciEventiEntityBfut(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try

            ThrowRemoteEvent(e)

        Catch ex As Exception
        End Try
    End Sub

#Region "Proprieta e metodi della classe CLIENT-SERVER"
    ''' <summary>
    ''' The setter updates both the current and the active message type on the SDK class; the getter
    ''' reads only the first.
    ''' </summary>
    Public Shared Property TipoMessaggio As Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumMessaggeType
        Set(value As Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumMessaggeType)
            Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk.TipoMessaggio = value
            Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk.TipoMessaggioAttuale = value
        End Set
        Get
            Return Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk.TipoMessaggio
        End Get

    End Property

    Public Shared Sub AzzeraListaMessaggiErrore()
        Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk.AzzeraListaMessaggiErrore()
    End Sub

    Public Shared Function GetListaMessaggiErrore() As System.Collections.Generic.List(Of Lanveren.BusinessObject.Utilities.Utility.ClsErrore)
        Return Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk.GetListaMessaggiErrore()
    End Function
#End Region

#Region "GESTMESSAGGI"
    ''' <summary>
    ''' Joins messaggio and the SDK's queued error descriptions, one per line: "A" with errors "B"
    ''' and "C" gives "A", "B", "C" on three lines. An empty result returns Nothing. The SDK error
    ''' list is cleared only when the queued errors were included and something was passed on.
    ''' </summary>
    Public Overridable Function GestMessaggi(tipo As String, IsCheckMessaggiBF As Boolean, messaggio As String) As NTSEventArgs
        Dim e As NTSEventArgs = Nothing
        Dim MessaggioBF As String = String.Empty
        Try
            MessaggioBF = messaggio
            If IsCheckMessaggiBF Then
                If GetListaMessaggiErrore.Count > 0 Then
                    For Each mex As Lanveren.BusinessObject.Utilities.Utility.ClsErrore In GetListaMessaggiErrore()
                        If Not String.IsNullOrEmpty(MessaggioBF) Then
                            MessaggioBF &= vbNewLine
                        End If
                        MessaggioBF &= mex.Descrizione
                    Next
                End If
            End If
            If Not String.IsNullOrEmpty(MessaggioBF) Then
                e = ObjUtility.GestMessaggi(tipo, MessaggioBF)
                If IsCheckMessaggiBF = True Then
                    AzzeraListaMessaggiErrore()
                End If
            End If
        Catch ex As Exception
            ' On error, the exception goes to GestException and the method returns whatever e
            ' holds at that point, possibly Nothing.
            GestException(ex)
        End Try
        Return e
    End Function
    Public Overridable Sub GestException(ByVal exception As Exception)
        ObjUtility.GestException(exception)
    End Sub
    Public Overridable Property Entity As CLE__BASN
        Get
            Return _oCleEntity
        End Get
        Set(value As CLE__BASN)
            _oCleEntity = value
        End Set
    End Property
    Public Overridable Property FormChiamante As FRM__CHIL
        Get
            Return _frmChiamante
        End Get
        Set(ByVal value As FRM__CHIL)
            _frmChiamante = value
        End Set
    End Property
    Public Overridable Property ObjUtility As CLEQQBFUT
        Get
            Return _oCleBfut
        End Get
        Set(ByVal value As CLEQQBFUT)
            _oCleBfut = value
        End Set
    End Property
    Public Overridable Property ObjIntegrazione As Object
        Get
            Return objSdk
        End Get
        Set(ByVal value As Object)
            ' The assignment is ignored unless bIstanzaSingolaBF is True.
            If bIstanzaSingolaBF = True Then
                objSdk = value
            End If
        End Set
    End Property
#End Region

#Region "IstanziaOggettoSdk"

    Public Overridable Sub CC_Delete()
        ' A new timer starts with the default 100 ms interval, so the first tick comes almost at
        ' once. The handler then raises the interval to 20 seconds, and the timer keeps firing on
        ' thread-pool threads until it is stopped.
        cnTimer = New System.Timers.Timer()
        AddHandler cnTimer.Elapsed, AddressOf EliminaImpegnoModuliLicenzaUtente
        cnTimer.Start()
    End Sub

    ''' <summary>
    ''' Each tick creates and disposes its own SDK object just to run the stored-procedure call.
    ''' </summary>
    Private Sub EliminaImpegnoModuliLicenzaUtente()

        cnTimer.Interval = 20000

        Using ImportPackage As New Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk
            ImportPackage.SDK_EliminaImpegnoModuliLicenzaUtenteStoredProcedure()
        End Using

    End Sub

    Public Overridable Property ObjAggiornamentoDB As CLEQQAGDB
        Get
            Return _oCleAgdb
        End Get
        Set(ByVal value As CLEQQAGDB)
            _oCleAgdb = value
        End Set
    End Property
    'Proprietà utilizzata per passare l'id dell'ultimo documento generato
    Public Overridable Property IdArchRighePerDocNuovi As Integer
        Get
            Return _idArchRighePerDocNuovi
        End Get
        Set(ByVal value As Integer)
            _idArchRighePerDocNuovi = value
        End Set
    End Property

    'BFETTIPRE Servono a Business Facility per non far ripartire l'anagrafica e precaricare il documento durante il pr-salvataggio
    Public Overridable Property NumPreSalvataggioOffertaCRM As Integer
        Get
            Return _numPreSalvataggioOffertaCRM
        End Get
        Set(ByVal value As Integer)
            _numPreSalvataggioOffertaCRM = value
        End Set
    End Property

    Public Overridable Property RevPreSalvataggioOffertaCRM As Integer
        Get
            Return _revPreSalvataggioOffertaCRM
        End Get
        Set(ByVal value As Integer)
            _revPreSalvataggioOffertaCRM = value
        End Set
    End Property


    ' Restituisce se l'ambiente in cui gira BF è SBC o meno
    Public Shared Function IsSBC() As Boolean
        ' Calls CLN__STD.IsBis by reflection, public or not. A missing method or a Nothing result
        ' gives False.
        Dim method As System.Reflection.MethodInfo = Nothing
        Dim ris As Object = Nothing

        method = GetType(CLN__STD).GetMethod("IsBis", System.Reflection.BindingFlags.Default Or _
                                                    System.Reflection.BindingFlags.NonPublic Or _
                                                    System.Reflection.BindingFlags.Public _
                                                    Or System.Reflection.BindingFlags.Static)

        If Not method Is Nothing Then
            ris = method.Invoke(Nothing, Nothing)
            If Not ris Is Nothing Then
                If CBool(ris) Then
                    Return True
                End If
            End If
        End If

        Return False
    End Function

    Public Overridable Sub VisualizzaFileSuSbc(ByVal nomeFile As String)
        ' Raises an event carrying the file name, leaving it to the listener to open the file.
        Dim evento As New NTSEventArgs(EVENTO_APERTURA_FILE_SBC, nomeFile)

        Me.ThrowRemoteEvent(evento)

    End Sub

    Public Overridable Function Test_BusinessFile() As Boolean
        Dim strBusinessFileAttivo As Object = ""
        Dim strPathRegistro As String = ""

        Try
            ' businessFileAttivo caches the answer: only the ATTIVO and NON_ATTIVO values skip the
            ' registry. A failed registry read returns False without caching, so the next call
            ' reads the registry again.
            If businessFileAttivo = enumBusinessFileAttivo.ATTIVO Then
                Return True

            ElseIf businessFileAttivo = enumBusinessFileAttivo.NON_ATTIVO Then
                Return False
            End If

            If Not GetValoreStringaRegistroLocalMachine("SOFTWARE\" & GetNomeKeyRegistroLanveRen(), "BusinessFileAttivo", strPathRegistro, strBusinessFileAttivo) Then
                Return False
            End If

            If strBusinessFileAttivo.ToString = "" Then
                businessFileAttivo = enumBusinessFileAttivo.NON_ATTIVO
                Return False
            End If

            If strBusinessFileAttivo.ToString.ToUpper = "N" Then
                businessFileAttivo = enumBusinessFileAttivo.NON_ATTIVO
                Return False
            End If

            '#537 inserito controllo abbonamento
            If strBusinessFileAttivo.ToString.ToUpper = "S" And bBusinessFileAttivoAll = True Then
                businessFileAttivo = enumBusinessFileAttivo.ATTIVO
                Return True
            End If

            businessFileAttivo = enumBusinessFileAttivo.NON_ATTIVO
            Return False
        Catch ex As Exception
            GestException(ex)
        End Try

    End Function

    Public Overridable Function IstanziaOggettoSdk() As Boolean
        Dim bRefreshLicenze As Boolean = False

        Try

            ' Nothing is created unless the active check passes.
            If Not Test_BusinessFile() Then
                Return False
            End If

            ' The SDK object is created once and then reused. In the SBC environment, a user not
            ' enabled for the NSO module gets False and the object is disposed and cleared, so the
            ' next call tries again.
            If objSdk Is Nothing Then
                objSdk = New Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk

                If IsSBC() Then
                    If objSdk.IsUtenteAbilitatoModulo(Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumModuli.NSO, oApp.User.Nome, bRefreshLicenze) = False Then
                        objSdk.Dispose()
                        objSdk = Nothing
                        Return False
                    End If
                End If

                TipoMessaggio = Lanveren.BusinessObject.Utilities.Utility.ClsStrutture.enumMessaggeType.OggettoConSolaDescrizioneSDK

                objSdk.TabellaEsistente(CRC)

            End If

            ' Runs on every successful call, including when the object already exists, so errors
            ' queued earlier are dropped.
            AzzeraListaMessaggiErrore()
            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

#End Region

End Class

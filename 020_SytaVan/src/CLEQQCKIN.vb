' Runs a set of environment and integration checks between the host application and its BF
' component, reporting most results as triples of ByRef outputs: a value, a Boolean or Integer
' check flag, and an Italian status text beginning "Check OK" or "Check KO". Several checks
' delegate to a CLEHHBUSF instance held in ocleBusF, which CKIN_IstanziaBusf or IstanziaObjBusf
' must create first; CKIN_CheckIntegrazione creates its own and disposes it on exit, and
' CKIN_RimuoviBusf drops it. Database round trips go through the CLDQQCKIN data object typed in
' Init, while registry, folder and file checks read the machine directly. Many methods first reset
' their outputs to "Check:<non valutato>", so a check that is never reached stays visibly
' unevaluated.
Imports SytaVan.CLN__STD
Imports SytaVan.CLN__APPEVENTARG
Imports SytaVan.CLE__APP
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.CompilerServices
Imports Microsoft.Win32

Public Class CLEQQCKIN
	Inherits SytaVan.CLE__BASE

	'dichiarazione eventi per interfacce frmx (MM)

	'dichiarazioni procedura x classe
	Public PATH_LOG As String = "lanberia_check_integrazione.txt"

	'dichiarazione variabili
	Public ocleBusF As SytaVan.CLEHHBUSF = Nothing

	'dichiarazione oggetti

	'dichiarazione strutture

	'dichiarazione costanti
	Public Const EVENTO_APERTURA_FILE_SBC As String = "hhntsp_apri_file_sbc"


	''' <summary>
	''' Initialises the base class and then the check data object. It returns True only when the
	''' base Init succeeds and the cast and Init of oCldCkin finish without an exception; an
	''' exception is reported by GestErr and leaves the result False.
	''' </summary>
	Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bFiller1 As Boolean, ByVal strFiller1 As String, ByVal strFiller2 As String) As Boolean

		Dim bInitOK As Boolean

		'IMPOSTAZIONE PARAMETRI DI INIZIALIZZAZIONE X LA CLASSE DAL (SE ESISTE)
		If strNomeDal = "BD__BASE" Then
			strNomeDal = "BDQQCKIN"
		End If

		Try
			' The caller's filler arguments are not forwarded: the base always receives False and
			' empty strings.
			bInitOK = MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, False, "", "")
			If Not bInitOK Then
				Exit Try
			End If

			'ISTANZIO DB DI LAVORO
			Me.oCldCkin = DirectCast(Me.ocldBase, SytaVan.CLDQQCKIN)
			' ocldBase has just been cast to CLDQQCKIN; if it is another type, DirectCast throws
			' and Init ends in the Catch with False.
			Me.oCldCkin.Init(Me.oApp)

			'OK INIZIALIZZAZIONE ESEGUITA CORRETTAMENTE
			bInit = True
			Init = True
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
	End Function

	''' <summary>
	''' Typed view of the base data object, set in Init. CKIN_DbBus, GetBusDittaDescr and
	''' CKIN_GetBusTabCheck use it for the company connection, the company lookup and the temporary
	''' check table.
	''' </summary>
	Public oCldCkin As SytaVan.CLDQQCKIN

	''' <summary>
	''' Handler for the RemoteEvent of ocleBusF, hooked by IstanziaObjBusf. Events of type
	''' "IstanziaIntegrBF|" are dropped here, and every other event is passed on through
	''' ThrowRemoteEvent.
	''' </summary>
	Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As SytaVan.NTSEventArgs)

		Select Case e.TipoEvento
			Case Is = "IstanziaIntegrBF|"
				'=> forzo a false il thorow remote event di NTSCLANG_BASE
			Case Else
				'evento remoto da rigirare... verso il setup
				Me.ThrowRemoteEvent(e)
		End Select

	End Sub

	'SVILUPPATE DA VS -----------------------------------------------
	Public Overridable Function CKIN_GetBfVer() As String
		' Returns "?" when the BF call throws, including when ocleBusF is still Nothing; the empty
		' Catch keeps the error from reaching the caller.
		Dim strVer As String = "?"

		Try
			strVer = Me.ocleBusF.CKIN_GetBfVer()
		Catch
		End Try

		Return strVer

	End Function

	''' <summary>
	''' Checks that the BF library exists in the network folder and that both the BF object and its
	''' SDK object can be created. The Stato text names the first step that failed. The function
	''' returns True only when LnkBus_ObjBusf_Check ends True, and only an exception fills
	''' strMsgErr.
	''' </summary>
	Public Overridable Function CKIN_IstanziaBusf(ByRef LnkBus_ObjBusf_Value As String _
												  , ByRef LnkBus_ObjBusf_Check As Boolean _
												  , ByRef LnkBus_ObjBusf_Stato As String _
												  , ByRef strMsgErr As String) As Boolean


		Dim strDLLBusf As String = ""
		Dim strCartellaBusf As String = ""

		LnkBus_ObjBusf_Value = "Busf / Sdk"
		LnkBus_ObjBusf_Check = False
		LnkBus_ObjBusf_Stato = "Check:<non valutato>"

		Try
			strMsgErr = ""


			' NetDir is used both as the folder tested for existence and as the base of the DLL
			' path built below.
			strCartellaBusf = Me.oApp.NetDir

			If IO.Directory.Exists(strCartellaBusf) = False Then
				LnkBus_ObjBusf_Stato = "Check KO: " & _
									   "La cartella [" & Me.oApp.NetDir & "] non esiste"
				GoTo Exit_Function
			End If

			'-------------------
			'bus 70 o sup
			If Me.oApp.BUSNET_VERSION >= 22 Then
				strDLLBusf = "BNHHBUSF.DLL"
			Else
				strDLLBusf = "BEHHBUSF.DLL"
			End If

			strCartellaBusf = IO.Path.Combine(strCartellaBusf, strDLLBusf)

			If IO.File.Exists(strCartellaBusf) = False Then
				If Me.oApp.BUSNET_VERSION >= 22 Then
					LnkBus_ObjBusf_Stato = "Check KO: " & _
										   "Nella cartella [" & Me.oApp.NetDir & "] non è presente il file BNHHBUSF.DLL"
				Else
					LnkBus_ObjBusf_Stato = "Check KO: " & _
										   "Nella cartella [" & Me.oApp.NetDir & "] non è presente il file BEHHBUSF.DLL"

				End If
				GoTo Exit_Function
			End If

			'Gestione inizializzazione BF
			CLEHHBUSF.bResolveEventHandlerTestato = True
			' Removing the handler before adding it keeps a single subscription however many times
			' this runs, because RemoveHandler on a handler that is not attached does nothing.
			RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
			AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler

			'Inizializzo Busf
			If Me.IstanziaObjBusf() = False Then
				LnkBus_ObjBusf_Stato = "Check KO: Oggetto Busf non istanziato, elaborazione non completata"
				GoTo Exit_Function
			End If

			' The SDK object is created through the BF object, so this step runs only after
			' IstanziaObjBusf has set ocleBusF.
			If Me.ocleBusF.CKIN_IstanziaOggettoSdk = False Then
				LnkBus_ObjBusf_Stato = "Check KO: Oggetto Sdk non istanziato, elaborazione non completata"
				GoTo Exit_Function
			End If

			LnkBus_ObjBusf_Stato = "Check OK: Oggetti Busf,Sdk correttamente istanziati"
			LnkBus_ObjBusf_Check = True
			'-------------------

Exit_Function:
			' Every KO branch jumps here with the check flag still False and falls through to the
			' error label, so the result is False while strMsgErr stays empty.
			If LnkBus_ObjBusf_Check = False Then
				GoTo Exit_Function_OnError
			End If

			CKIN_IstanziaBusf = True

		Catch ex As Exception

			strMsgErr = ex.Message
			GoTo Exit_Function_OnError

		End Try

		Exit Function

' Reached both from the KO path and from the Catch; only the Catch path fills strMsgErr.
Exit_Function_OnError:

		CKIN_IstanziaBusf = False
	End Function

	''' <summary>
	''' Creates the BF entity through NTSIstanziaDll from the server and network folders, casts it
	''' to CLEHHBUSF, hooks its RemoteEvent, and initialises it with this entity's application,
	''' script engine and oCleComm. Any failure, including a failed cast, is reported by GestErr and
	''' returns False. A failure after the cast leaves ocleBusF holding the partly set-up object.
	''' </summary>
	Public Overridable Function IstanziaObjBusf() As Boolean
		' Restituisce:
		'              TRUE     se l'ho istanziato corretamente
		'              FALSE    se c'è stato un errore
		Dim strMsgErr As String
		Dim ObjEP As Object

		strMsgErr = ""
		ObjEP = Nothing
		Try

			' The call's own exceptions are caught and reported below, and failure returns
			' False.
			If Not CLN__STD.NTSIstanziaDll(Me.oApp.ServerDir,
										   Me.oApp.NetDir,
										   "***",
										   "BEHHBUSF",
										   ObjEP,
										   strMsgErr,
										   False,
										   "",
										   "") Then 'questo istanzia dll dll 7
				' Tr receives a numeric key and the default Italian text. The message from
				' NTSIstanziaDll is embedded between "|" marks so that its cause reaches GestErr.
				Throw New SytaVan.NTSException(Me.oApp.Tr(Me, 128607611686875000,
																 "ERRORE in fase di creazione Entity BEHHBUSF:" & vbCrLf & "|" & strMsgErr & "|"))
			End If

			Me.ocleBusF = DirectCast(ObjEP, CLEHHBUSF)
			' Removing before adding prevents GestioneEccezioniBF from being subscribed twice to
			' the same object.
			RemoveHandler ocleBusF.RemoteEvent, AddressOf Me.GestioneEccezioniBF
			AddHandler ocleBusF.RemoteEvent, AddressOf Me.GestioneEccezioniBF

			'Inizializzo l'oggetto BF
			Me.ocleBusF.Init(oApp, oScript, Me.oCleComm, "", False, "", "")

			' Entity is assigned only after Init has completed, so the BF object's Init runs
			' without this back reference.
			Me.ocleBusF.Entity = Me


			IstanziaObjBusf = True

		Catch ex As Exception

			GestErr(ex, Me, "")
			IstanziaObjBusf = False

		End Try

		Exit Function

	End Function

	''' <summary>
	''' Reads the BF installation data under HKEY_LOCAL_MACHINE: the key name, which a text file can
	''' override, the installation path, the BusinessFileAttivo flag, and whether Accessodb.ini is
	''' present in that path. The text-file check and the key lookup are blocking: if either fails,
	''' the function returns False at once and the later checks stay unevaluated. The path and flag
	''' checks must both pass for True. The Accessodb.ini result is reported but does not change the
	''' return value.
	''' </summary>
	Public Overridable Function CKIN_GetBFWinKeyInfo(ByRef BFWKeyByTxt_Value As String _
													 , ByRef BFWKeyByTxt_Check As Boolean _
													 , ByRef BFWKeyByTxt_Stato As String _
													 , ByRef BFWKey_UseWow6432Node As Boolean _
													 , ByRef BFWKey_Value As String _
													 , ByRef BFWKey_Check As Boolean _
													 , ByRef BFWKey_Stato As String _
													 , ByRef BFWKey_PathInst_Value As String _
													 , ByRef BFWKey_PathInst_Check As Boolean _
													 , ByRef BFWKey_PathInst_Stato As String _
													 , ByRef BFWKey_BFAttivo_Value As String _
													 , ByRef BFWKey_BFAttivo_Check As Boolean _
													 , ByRef BFWKey_BFAttivo_Stato As String _
													 , ByRef BF_AccDbIni_Value As String _
													 , ByRef BF_AccDbIni_Check As Boolean _
													 , ByRef BF_AccDbIni_Stato As String _
													 , ByRef strMsgErr As String) As Boolean

		Dim strBFWKey As String = ""
		Dim bBFWKeyByTxt As Boolean
		Dim strPathTxtBFWKey As String
		Dim strBFWKeyForRegGet As String
		Dim strBFWKeyPathValueName As String
		Dim strBFWKeyPathFound As String
		Dim strBFValue As String
		Dim bBFKeyUsingWOW6432Node As Boolean
		Dim bReadOk As Boolean

		BFWKeyByTxt_Value = ""
		BFWKeyByTxt_Check = False
		BFWKeyByTxt_Stato = "Check:<non valutato>"

		BFWKey_Value = ""
		BFWKey_Check = False
		BFWKey_Stato = "Check:<non valutato>"

		BFWKey_PathInst_Value = ""
		BFWKey_PathInst_Check = False
		BFWKey_PathInst_Stato = "Check:<non valutato>"

		BFWKey_BFAttivo_Value = ""
		BFWKey_BFAttivo_Check = False
		BFWKey_BFAttivo_Stato = "Check:<non valutato>"

		' The BF_AccDbIni outputs are not reset here. They are written only when the installation
		' path check passes; otherwise they keep the caller's values.
		strMsgErr = ""

		Try
			bBFWKeyByTxt = False
			strPathTxtBFWKey = ""

			strBFWKeyForRegGet = ""
			strBFWKeyPathValueName = ""
			strBFWKeyPathFound = ""
			strBFValue = ""
			bBFKeyUsingWOW6432Node = False

			bReadOk = True

			'=======================
			'Leggo eventuale valore BFWKey tramite file txt
			strPathTxtBFWKey = My.Application.Info.DirectoryPath
			' Optional override of the registry key name, read from a file next to the executable.
			' All lines are joined with no separator. If the file is absent the check passes and
			' the default "LANVEREN" is used. If the file is present but blank, the whole
			' function fails.
			strPathTxtBFWKey = IO.Path.Combine(strPathTxtBFWKey, "BF_Key_LanveRen.txt")

			If IO.File.Exists(strPathTxtBFWKey) = True Then

				bBFWKeyByTxt = True
				Dim objReader As New System.IO.StreamReader(strPathTxtBFWKey)
				Do While objReader.Peek() <> -1
					strBFWKey += objReader.ReadLine()
				Loop
				objReader.Close()
				If strBFWKey.Trim <> "" Then
					BFWKeyByTxt_Value = strBFWKey.Trim
					BFWKeyByTxt_Check = True
					BFWKeyByTxt_Stato = "Check OK: File txt presente e valorizzato."
				Else
					BFWKeyByTxt_Stato = "Check KO: File txt presente ma non valorizzato."
				End If
			Else
				' A missing file counts as success, so the KO jump just below fires only for a
				' file that is present but blank.
				BFWKeyByTxt_Check = True
				BFWKeyByTxt_Stato = "Check OK: File txt non utilizzato."
			End If

			If BFWKeyByTxt_Check = False Then
				GoTo Exit_Function_OnError
			End If
			'=======================
			'Verifico RegSistema

			Dim BFWKeyForPathSub As String = ""
			' Only a non-blank file value can reach here with bBFWKeyByTxt True, because a blank
			' one has already jumped to the error label.
			If bBFWKeyByTxt = True Then
				BFWKeyForPathSub = BFWKeyByTxt_Value
			Else
				BFWKeyForPathSub = "LANVEREN"
			End If

			' With the default name this gives "SOFTWARE\LANVEREN", opened relative to
			' HKEY_LOCAL_MACHINE.
			strBFWKeyForRegGet = "SOFTWARE\" & BFWKeyForPathSub

			strBFWKeyPathValueName = "(Predefinito)"
			strBFWKeyPathFound = ""
			strBFValue = ""
			bBFKeyUsingWOW6432Node = False

			' This first call only locates the key. Success is judged from strBFWKeyPathFound,
			' which the helper fills only when the key opens, and the value read under
			' "(Predefinito)" is not used.
			GetValoreStringaRegistroLocalMachine(strBFWKeyForRegGet _
												 , strBFWKeyPathValueName _
												 , strBFWKeyPathFound _
												 , bBFKeyUsingWOW6432Node _
												 , strBFValue)
			BFWKey_Value = strBFWKeyPathFound

			If strBFWKeyPathFound = "" Then
				BFWKey_Stato = "Check KO: cartella registro non esistente o non rintracciata."
			Else
				BFWKey_Check = True
				BFWKey_Stato = "Check OK: cartella registro rintracciata."
			End If

			If BFWKey_Check = False Then
				GoTo Exit_Function_OnError
			End If

			'=================
			' Valore BFWKey ="PathInstallazione"
			strBFWKeyPathValueName = "PathInstallazione"
			strBFValue = ""

			' The helper returns False only when the key cannot be opened or an exception occurs.
			' A missing value name comes back as an empty string with True, so it lands in the
			' "non valorizzato" branch.
			If GetValoreStringaRegistroLocalMachine(strBFWKeyForRegGet _
													, strBFWKeyPathValueName _
													, strBFWKeyPathFound _
													, bBFKeyUsingWOW6432Node _
													, strBFValue) = False Then
				BFWKey_PathInst_Stato = "Check KO: valore stringa [" & strBFWKeyPathValueName & "] non esistente."
			Else
				BFWKey_PathInst_Value = strBFValue
				If BFWKey_PathInst_Value = "" Then
					BFWKey_PathInst_Stato = "Check KO: valore stringa [" & strBFWKeyPathValueName & "] non valorizzato."
				ElseIf IO.Directory.Exists(BFWKey_PathInst_Value) = False Then
					BFWKey_PathInst_Stato = "Check KO: path [" & BFWKey_PathInst_Value & "] non esistente o raggiungibile."
				Else
					BFWKey_PathInst_Check = True 'CHECK OK: Sezione Path.RegSistema Ok !
				End If
			End If
			If BFWKey_PathInst_Check = False Then
				bReadOk = False
			End If

			' Valore BFWKey ="BusinessFileAttivo"
			strBFWKeyPathValueName = "BusinessFileAttivo"
			strBFValue = ""

			If GetValoreStringaRegistroLocalMachine(strBFWKeyForRegGet _
													, strBFWKeyPathValueName _
													, strBFWKeyPathFound _
													, bBFKeyUsingWOW6432Node _
													, strBFValue) = False Then
				BFWKey_BFAttivo_Stato = "Check KO: valore stringa [" & strBFWKeyPathValueName & "] non esistente"
			Else
				BFWKey_BFAttivo_Value = strBFValue
				If BFWKey_BFAttivo_Value = "" Then
					BFWKey_BFAttivo_Stato = "Check KO: valore stringa [" & strBFWKeyPathValueName & "] non valorizzato."
				ElseIf "S" <> BFWKey_BFAttivo_Value.Trim.ToUpper And
						"N" <> BFWKey_BFAttivo_Value.Trim.ToUpper Then
					' After trimming and upper-casing the flag must be S or N. For example, " s "
					' passes, while "1" or "Si" is rejected.
					BFWKey_BFAttivo_Stato = "Check KO: valore stringa [" & strBFWKeyPathValueName & "] non valido."
				Else
					BFWKey_BFAttivo_Check = True
					BFWKey_BFAttivo_Stato = "Check OK: valore stringa [" & strBFWKeyPathValueName & "] esistente e valorizzato."
				End If
			End If
			If BFWKey_BFAttivo_Check = False Then
				bReadOk = False
			End If

			' Accessodb.ini is looked up only after the path check passed, so the path is known to
			' be a non-empty existing folder.
			If BFWKey_PathInst_Check Then

				If IO.File.Exists(IO.Path.Combine(BFWKey_PathInst_Value, "Accessodb.ini")) = False Then
					BF_AccDbIni_Check = False
					BF_AccDbIni_Stato = "Check KO: " & _
										"Nella cartella [" & BFWKey_PathInst_Value & "] non è presente il file Accessodb.ini"
					BF_AccDbIni_Value = "<File non presente>"
				Else
					BF_AccDbIni_Check = True
					BF_AccDbIni_Stato = "Check OK: " & _
										"il file Accessodb.ini è presente nella cartella [" & BFWKey_PathInst_Value & "]."
					BF_AccDbIni_Value = "<File presente>"
				End If

			End If

			' bReadOk is False when either the PathInstallazione check or the BusinessFileAttivo
			' check failed; a failed key lookup never reaches this point.
			CKIN_GetBFWinKeyInfo = bReadOk

		Catch ex As Exception
			strMsgErr = ex.Message
			GoTo Exit_Function_OnError
		End Try

Path_End:

		Exit Function

' Reached on a blank override file, a key that was not found, or an exception; only the exception
' sets strMsgErr.
Exit_Function_OnError:


		CKIN_GetBFWinKeyInfo = False

		Exit Function

	End Function

	''' <summary>
	''' Opens subKey under HKEY_LOCAL_MACHINE read-only and returns the value named nomeStringa as a
	''' string through valore, using the empty string as the default when the name is absent. It
	''' returns False when the key does not exist and also after an exception, which GestErr
	''' reports, because the result is then never set to True.
	''' </summary>
	Public Overridable Function GetValoreStringaRegistroLocalMachine(ByVal subKey As String _
																	 , ByVal nomeStringa As String _
																	 , ByRef cartellaRicerca As String _
																	 , ByRef bUseWOW6432Node As Boolean _
																	 , ByRef valore As String) As Boolean

		Dim key As RegistryKey = Nothing
		Dim valoreStringa As Object = ""
		Dim defValue As Object = ""

		Try

			key = Registry.LocalMachine.OpenSubKey(subKey,
												   False)
			If key Is Nothing Then
				GetValoreStringaRegistroLocalMachine = False
				GoTo Path_End
			End If

			' IntPtr.Size is 8 only in a 64-bit process. There the real key name is reported; in a
			' 32-bit process a fixed WOW6432Node text is reported, whatever subKey was.
			If IntPtr.Size = 8 Then
				cartellaRicerca = key.Name
			Else
				cartellaRicerca = "HKEY_LOCAL_MACHINE\SOFTWARE\WOW6432Node\LANVEREN"
			End If

			' Passing defValue makes a missing value name return "" instead of Nothing.
			valoreStringa = key.GetValue(nomeStringa,
										 defValue)

			key.Close()

			valore = NTSCStr(valoreStringa)

			GetValoreStringaRegistroLocalMachine = True

		Catch ex As Exception

			GestErr(ex, Me, "")

		End Try

Path_End:

	End Function

	''' <summary>
	''' Validates two folders. The report folder comes from the application settings and also needs
	''' a sibling Script folder containing DLLMAPEX.INI; the updates folder is read from the profile
	''' settings. Each result goes only into its own Check and Stato outputs, and the function
	''' returns True whenever no exception occurs, even if both checks are KO.
	''' </summary>
	Public Overridable Function CKIN_GetBusRptFolderPath(ByRef BFBKey_BusPathRpt_Value As String _
														 , ByRef BFBKey_BusPathRpt_Check As Boolean _
														 , ByRef BFBKey_BusPathRpt_Stato As String _
														 , ByRef BFBKey_BusPathAgg_Value As String _
														 , ByRef BFBKey_BusPathAgg_Check As Boolean _
														 , ByRef BFBKey_BusPathAgg_Stato As String _
														 , ByRef strMsgErr As String) As Boolean
		Dim strBusPathRpt As String = ""
		Dim strBusPathRptParent As String = ""
		Dim strScriptPath As String = ""

		Dim strBusPathAgg As String = ""

		BFBKey_BusPathRpt_Value = ""
		BFBKey_BusPathRpt_Check = False
		BFBKey_BusPathRpt_Stato = "Check:<non valutato>"

		BFBKey_BusPathAgg_Value = ""
		BFBKey_BusPathAgg_Check = False
		BFBKey_BusPathAgg_Stato = "Check:<non valutato>"

		strMsgErr = ""

		Try

			'CARTELLA REPORT
			strBusPathRpt = NTSCStr(Me.oApp.RptDir).Trim
			BFBKey_BusPathRpt_Value = strBusPathRpt
			If strBusPathRpt = "" Then
				BFBKey_BusPathRpt_Stato = "Check KO: Path cartella [Report] non valorizzato."
			ElseIf IO.Directory.Exists(strBusPathRpt) = False Then
				BFBKey_BusPathRpt_Stato = "Check KO: Path cartella [Report] non esistente o non raggiungibile."
			Else
				'Verifico acccesso cartella Script... ( messa anche a verifica caricamento menù )
				strBusPathRptParent = IO.Directory.GetParent(strBusPathRpt).FullName
				strScriptPath = IO.Path.Combine(strBusPathRptParent, "Script")
				If IO.Directory.Exists(strScriptPath) = False Then
					BFBKey_BusPathRpt_Stato = "Check KO: Cartella [Script] non esistente o non raggiungibile."
				ElseIf IO.File.Exists(IO.Path.Combine(strScriptPath, "DLLMAPEX.INI")) = False Then
					BFBKey_BusPathRpt_Stato = "Check KO: La cartella [Script] non contiene il file DLLMAPEX.INI"
				Else
					BFBKey_BusPathRpt_Stato = "Check OK: Path cartella [Report] validato."
					BFBKey_BusPathRpt_Check = True
				End If
			End If

			'CARTELLA AGGIORNAMENTI
			strBusPathAgg = NTSCStr(CLN__STD.GetSettingReg("Business", Me.oApp.Profilo & "\Busagg", "BusAggDir", "")).Trim
			BFBKey_BusPathAgg_Value = strBusPathAgg
			If strBusPathAgg = "" Then
				BFBKey_BusPathAgg_Stato = "Check KO: Path Agg non valorizzato."
			ElseIf IO.Directory.Exists(strBusPathAgg) = False Then
				BFBKey_BusPathAgg_Stato = "Check KO: Path cartella [Aggiornamenti] non esistente o non raggiungibile."
			Else
				BFBKey_BusPathAgg_Stato = "Check OK: Path cartella [Aggiornamenti] validato."
				BFBKey_BusPathAgg_Check = True
			End If

			CKIN_GetBusRptFolderPath = True

		Catch ex As Exception
			strMsgErr = ex.Message
			GoTo Exit_Function_OnError
		End Try
Exit_Function:
		Exit Function
Exit_Function_OnError:
		CKIN_GetBusRptFolderPath = False
		GoTo Exit_Function
	End Function

	''' <summary>
	''' Passes straight through to the BF object, which fills the ByRef outputs. An exception, for
	''' example because ocleBusF is Nothing, ends in False with its message in strMsgErr.
	''' </summary>
	Public Overridable Function CKIN_GetBfDbInfo(ByVal strBusAzDbName As String _
												 , ByRef strSqlIstanceName As String _
												 , ByRef strSqlDbName As String _
												 , ByRef bSqlConnOk As Boolean _
												 , ByRef strMsgErr As String) As Boolean

		Try

			If Not Me.ocleBusF.CKIN_GetBfDbInfo(strBusAzDbName,
												strSqlIstanceName,
												strSqlDbName,
												bSqlConnOk,
												strMsgErr) Then
				CKIN_GetBfDbInfo = False
				GoTo Exit_Function
			End If

			CKIN_GetBfDbInfo = True

		Catch ex As Exception
			strMsgErr = ex.Message
			GoTo Exit_Function_OnError
		End Try
Exit_Function:
		Exit Function
Exit_Function_OnError:

		CKIN_GetBfDbInfo = False
		GoTo Exit_Function
	End Function

	Public Overridable Function CKIN_GetBusConnPath(ByRef dttBusConnessioni As DataTable _
													, ByRef strMsgErr As String) As Boolean

		Try
			' Delegates to the BF object. On an exception the message is stored, the result stays
			' at its default False, and dttBusConnessioni may still be Nothing.
			CKIN_GetBusConnPath = Me.ocleBusF.CKIN_GetBusConnPath(dttBusConnessioni _
																  , strMsgErr)
		Catch ex As Exception
			strMsgErr = ex.Message
		End Try
	End Function

	''' <summary>
	''' Searches the BF connection table for the row pointing at the current procedure database and
	''' the row pointing at the current company database, and returns them through dtrConnARC and
	''' dtrConnAZ. The check and the result are True only when both rows are found.
	''' </summary>
	Public Overridable Function CKIN_GetBusConn(ByRef LnkBF_BusConn_Value As String _
												, ByRef LnkBF_BusConn_Check As Boolean _
												, ByRef LnkBF_BusConn_Stato As String _
												, ByRef ddtConnBus As DataTable _
												, ByRef dtrConnARC As DataRow _
												, ByRef dtrConnAZ As DataRow _
												, ByRef strMsgErr As String) As Boolean
		Dim CKIN_OperOK As Boolean = False
		Dim bConnessAArcprocOK As Boolean = False
		Dim bConnessAAZOK As Boolean = False
		Dim strLnkBF_BusConn_StatoRows As String = ""
		Dim dttBusConnessioni As System.Data.DataTable = Nothing

		'Return value
		dtrConnARC = Nothing
		dtrConnAZ = Nothing
		strMsgErr = ""

		Try
			'Primo caso: il processo in esecuzion legge da controllo Path
			If Me.CKIN_GetBusConnPath(dttBusConnessioni _
									  , strMsgErr) = False Then
				' A failure that comes with a message is shown to the user and stops the method. A
				' failure with an empty message continues, and a Nothing table then leaves both
				' links unfound, ddtConnBus untouched and the status KO.
				If strMsgErr <> "" Then
					CKIN_OperOK = False
					Me.oApp.MsgBoxInfo(strMsgErr)
					Return False
				End If
			End If

			If dttBusConnessioni IsNot Nothing Then
				ddtConnBus = dttBusConnessioni
				' Matching is case-insensitive on all three columns. When several rows match, the
				' last one wins, because each match overwrites the output row.
				For Each dtrConnessione As DataRow In ddtConnBus.Rows
					'lavoro solo su tabella connessioni....
					'Connessione a AS procedura (se ho connessione a ar_proc allora db bus è ar_proc)
					If NTSCStr(dtrConnessione("TIPOARCPROC")).ToUpper = "S".ToUpper And
						NTSCStr(dtrConnessione("DBBUSINESS")).ToUpper = "N".ToUpper Then
						' A procedure row has TIPOARCPROC S and DBBUSINESS N and counts only when
						' its DB equals DbAp.Nome. For example, DB "ar_proc" matches a procedure
						' database named "AR_PROC".
						If NTSCStr(dtrConnessione("DB")).ToUpper = NTSCStr(Me.oApp.DbAp.Nome).ToUpper Then
							'aggiorno connessione al db Ar_Proc\AR.proc
							dtrConnARC = dtrConnessione
							bConnessAArcprocOK = True
						End If
					End If

					'Connessione a dbazienda
					'se db business = LANVEREN_AZIENDA e db procedura = LANVEREN_PROCEDURA_610
					'allora db procedura non è un db business, e devo leggere lo schema delle connessioni 
					'e presumibilmente devo trovare anche un puntamento al DB_BUSINESS (LANVEREN_AZIENDA)
					If NTSCStr(dtrConnessione("TIPOARCPROC")).ToUpper = "N".ToUpper And
						NTSCStr(dtrConnessione("DBBUSINESS")).ToUpper = "S".ToUpper Then
						'aggiorno connessione al db LANVEREN_AZIENDA, inteso come DB_BUSINESS
						If NTSCStr(dtrConnessione("DB")).ToUpper = NTSCStr(Me.oApp.Db.Nome).ToUpper Then
							'aggiorno connessione al db LANVEREN_AZIENDA, inteso come DB_BUSINESS
							dtrConnAZ = dtrConnessione
							' The company row is the mirror case: TIPOARCPROC N and DBBUSINESS S,
							' with DB compared to Db.Nome. A row whose two flags are both S or
							' both N is never picked.
							bConnessAAZOK = True
						End If
					End If
				Next
			End If


			'Devo cercare di rilevare se c'è un puntamento al ar_proc o al db_business...
			LnkBF_BusConn_Value = "Tabella [BUS_Connessioni]"
			strLnkBF_BusConn_StatoRows = ""
			' Both KO texts are appended to one string with no separator between them, so when
			' both links are missing the second message starts directly after the first.
			If bConnessAArcprocOK = False Then
				strLnkBF_BusConn_StatoRows = strLnkBF_BusConn_StatoRows &
											  "Check KO: " &
											  "Connessione a Db ARCPROC non valorizzata." & vbCrLf &
											  "Nessun puntamento al db procedura : " &
											  "[" & NTSCStr(Me.oApp.DbAp.Nome) & "]"
			End If
			If bConnessAAZOK = False Then
				strLnkBF_BusConn_StatoRows = strLnkBF_BusConn_StatoRows &
											  "Check KO: " &
											  "Connessione a Db Azienda non valorizzata." & vbCrLf &
											  "Nessun puntamento al db azienda : " &
											  "[" & NTSCStr(Me.oApp.Db.Nome) & "]"
			End If
			' LnkBF_BusConn_Check is written only in this final branch, so an exception earlier in
			' the method leaves the caller's value.
			If bConnessAArcprocOK = True And bConnessAAZOK = True Then
				LnkBF_BusConn_Stato = "Check OK: " &
									  "Connessioni a Db Business (Arcproc/Azienda) valorizzate."
				LnkBF_BusConn_Check = True
				CKIN_OperOK = True
			Else
				LnkBF_BusConn_Stato = strLnkBF_BusConn_StatoRows
				LnkBF_BusConn_Check = False
			End If

			CKIN_GetBusConn = CKIN_OperOK

		Catch ex As Exception
			strMsgErr = ex.Message
			GoTo Exit_Function_OnError
		End Try
Exit_Function:
		Exit Function
Exit_Function_OnError:
		CKIN_GetBusConn = False
		GoTo Exit_Function
	End Function

	''' <summary>
	''' Verifies that the folder named by a column of a BF connection row is the same folder the
	''' host reaches as strBusPath. A random text is written through strBusPath and then read back
	''' through the row's folder under the same file name. Matching content gives OK, while
	''' different content means the two paths lead to different folders. The outcome is in the Stato
	''' text; the function returns True unless an exception occurs, and with a Nothing row it sets
	''' nothing at all.
	''' </summary>
	Public Overridable Function CKIN_CheckPathByBusConn(ByVal strPathName As String _
														, ByVal strBusPath As String _
														, ByVal dtrBusConnARC As DataRow _
														, ByVal strBusConnArcField As String _
														, ByVal strTxtFileTest_Name As String _
														, ByVal strTxtFileTest_Random As String _
														, ByRef LnkBF_Path_Value As String _
														, ByRef LnkBF_Path_Check As Integer _
														, ByRef LnkBF_Path_Stato As String _
														, ByRef strMsgErr As String) As Boolean
		Dim strCheckPath As String = ""
		Dim strTxtFilePath As String = ""

		strMsgErr = ""

		Try
			If dtrBusConnARC IsNot Nothing Then
				strCheckPath = NTSCStr(dtrBusConnARC(strBusConnArcField))
				LnkBF_Path_Value = strCheckPath
				If strCheckPath = "" Then
					GoTo Check_Non_Valorizzato
				End If
				If IO.Directory.Exists(strCheckPath) = False Then
					LnkBF_Path_Stato = "Check KO: " &
										  "Path cartella " & strBusConnArcField & vbCrLf &
										  "[" & strCheckPath & "]" & vbCrLf &
										  " non esistente o non raggiungibile."
					GoTo Path_End
				End If

				'Check scrittura file di prova
				strTxtFilePath = IO.Path.Combine(strBusPath, strTxtFileTest_Name)
				Try
					' A leftover test file is removed first so that an old copy cannot pass the
					' comparison; deletion errors are ignored.
					If IO.File.Exists(strTxtFilePath) Then
						IO.File.Delete(strTxtFilePath)
					End If
				Catch ex As Exception
				End Try
				' A write failure stores 1 in the Integer check. Success later stores True, which
				' becomes -1 as an Integer, and the other KO outcomes leave the check as passed
				' in.
				If Me.WriteTxt(strTxtFilePath _
							   , strTxtFileTest_Random) = False Then
					LnkBF_Path_Check = 1
					LnkBF_Path_Stato = "Check KO: " &
									  "Non è stato possibile verificare la validità del Path " & strBusConnArcField & vbCrLf &
									  "[" & strCheckPath & "]"
					GoTo Path_End
				End If

				'Verifica lettura file appena scritto
				strTxtFilePath = IO.Path.Combine(strCheckPath, strTxtFileTest_Name)
				If IO.File.Exists(strTxtFilePath) = True Then
					If My.Computer.FileSystem.ReadAllText(strTxtFilePath) = strTxtFileTest_Random Then
						LnkBF_Path_Check = True
						LnkBF_Path_Stato = "Check OK: " &
										  "Path cartella " & strBusConnArcField & vbCrLf &
										  "[" & strCheckPath & "]" & vbCrLf &
										  " validato."
					Else
						LnkBF_Path_Stato = "Check KO: " &
										 "La cartella " & strBusConnArcField & vbCrLf &
										 "[" & strCheckPath & "]" & vbCrLf &
										 " indirizzata da Business File non è la stessa utilizzata da Business."
					End If
				Else
					LnkBF_Path_Stato = "Check KO: " &
									  "Path cartella " & strBusConnArcField & vbCrLf &
									  "[" & strCheckPath & "]" & vbCrLf &
									  " non valido."
				End If

				'Elimino il file di prova che ho scritto su PathArcproc indicato dalla connessione
				Try
					' Cleanup deletes through strBusPath, the path that was written, whatever the
					' comparison gave.
					strTxtFilePath = IO.Path.Combine(strBusPath, strTxtFileTest_Name)
					If IO.File.Exists(strTxtFilePath) Then
						IO.File.Delete(strTxtFilePath)
					End If
				Catch ex As Exception
				End Try

				GoTo Path_End

' Reached only from the empty-column test; it falls through to Path_End and the True result.
Check_Non_Valorizzato:
				LnkBF_Path_Stato = "Check KO: " &
								   "Path cartella " & strBusConnArcField & " non valorizzato."

			End If
Path_End:

			CKIN_CheckPathByBusConn = True

		Catch ex As Exception
			strMsgErr = ex.Message
			GoTo Exit_Function_OnError
		End Try
Exit_Function:
		Exit Function
Exit_Function_OnError:
		CKIN_CheckPathByBusConn = False
		GoTo Exit_Function
	End Function

	''' <summary>
	''' Builds display values for the host's own procedure database, company database, company and
	''' user, each as a value, a flag and a status. The database values have the form
	''' server.database, where the server is the SERVER parameter of the relevant connection string.
	''' The result is True unless an exception occurs.
	''' </summary>
	Public Overridable Function CKIN_DbBus(ByRef DbBus_Arcproc_Value As String _
										   , ByRef DbBus_Arcproc_Value_Check As Boolean _
										   , ByRef DbBus_Arcproc_Value_Stato As String _
										   , ByRef DbBus_Azienda_Value As String _
										   , ByRef DbBus_Azienda_Value_Check As Boolean _
										   , ByRef DbBus_Azienda_Value_Stato As String _
										   , ByRef DbBus_Ditta_Value As String _
										   , ByRef DbBus_Ditta_Value_Check As Boolean _
										   , ByRef DbBus_Ditta_Value_Stato As String _
										   , ByRef DbBus_Utente_Value As String _
										   , ByRef DbBus_Utente_Value_Check As Boolean _
										   , ByRef DbBus_Utente_Value_Stato As String _
										   , ByRef strMsgErr As String) As Boolean
		Dim strServerArcproc As String = ""
		Dim strServerAzienda As String = ""

		DbBus_Arcproc_Value = ""
		DbBus_Arcproc_Value_Check = False
		DbBus_Arcproc_Value_Stato = "Check:<non valutato>"

		DbBus_Azienda_Value = ""
		DbBus_Azienda_Value_Check = False
		DbBus_Azienda_Value_Stato = "Check:<non valutato>"

		DbBus_Ditta_Value = ""
		DbBus_Ditta_Value_Check = False
		DbBus_Ditta_Value_Stato = "Check:<non valutato>"

		DbBus_Utente_Value = ""
		DbBus_Utente_Value_Check = False
		DbBus_Utente_Value_Stato = "Check:<non valutato>"

		strMsgErr = ""

		Try
			'ARCPROC
			strServerArcproc = EstraiParametroDaConnectionString(Me.oApp.PrcConnect,
																 "SERVER").ToString

			' Because a dot is always inserted, this value is never blank after Trim, so the check
			' is OK whenever this point is reached. If no SERVER parameter is found, the value
			' looks like ".AR_PROC".
			DbBus_Arcproc_Value = strServerArcproc & "." & NTSCStr(Me.oApp.DbAp.Nome)
			If DbBus_Arcproc_Value.Trim <> "" Then
				DbBus_Arcproc_Value_Stato = "Check OK"
				DbBus_Arcproc_Value_Check = True
			End If

			'Azienda
			strServerAzienda = EstraiParametroDaConnectionString(Me.oCldCkin.ApriDB(CLE__APP.DBTIPO.DBAZI).ConnectionString,
																 "SERVER").ToString

			' The company server comes from the connection string of the database that
			' oCldCkin.ApriDB opens for the company type.
			DbBus_Azienda_Value = strServerAzienda & "." & NTSCStr(Me.oApp.Db.Nome)
			If DbBus_Azienda_Value.Trim <> "" Then
				DbBus_Azienda_Value_Stato = "Check OK"
				DbBus_Azienda_Value_Check = True
			End If

			'DITTA e UTENTE
			DbBus_Ditta_Value = NTSCStr(Me.oApp.Ditta) & " (" & Me.GetBusDittaDescr & ")"
			If DbBus_Ditta_Value.Trim <> "" Then
				DbBus_Ditta_Value_Stato = "Check OK"
				DbBus_Ditta_Value_Check = True
			End If

			' The user check is the only one of the four that can be KO without an exception,
			' which happens when the user name is blank.
			DbBus_Utente_Value = NTSCStr(Me.oApp.User.Nome)
			If DbBus_Utente_Value.Trim <> "" Then
				DbBus_Utente_Value_Stato = "Check OK"
				DbBus_Utente_Value_Check = True
			End If

			CKIN_DbBus = True

		Catch ex As Exception
			strMsgErr = ex.Message
			GoTo Exit_Function_OnError
		End Try
Path_End:
		Exit Function
Exit_Function_OnError:

		CKIN_DbBus = False
		GoTo Path_End
	End Function

	''' <summary>
	''' Checks the same four links from the BF side, using the connection table supplied by BF. The
	''' procedure and company rows are found by their flags, and each matching database is validated
	''' by a write-and-read round trip in CKIN_GetBusTabCheck. Company and user are mapped through
	''' the BF object. The result is True unless an exception occurs, and strMsgErr may still hold a
	''' message from a failed sub-check.
	''' </summary>
	Public Overridable Function CKIN_DbBusBF(ByVal dttBusConn As DataTable _
											 , ByRef DbBusBF_Arcproc_Value As String _
											 , ByRef DbBusBF_Arcproc_Value_Check As Boolean _
											 , ByRef DbBusBF_Arcproc_Value_Stato As String _
											 , ByRef DbBusBF_Azienda_Value As String _
											 , ByRef DbBusBF_Azienda_Value_Check As Boolean _
											 , ByRef DbBusBF_Azienda_Value_Stato As String _
											 , ByRef DbBusBF_Ditta_Value As String _
											 , ByRef DbBusBF_Ditta_Value_Check As Boolean _
											 , ByRef DbBusBF_Ditta_Value_Stato As String _
											 , ByRef DbBusBF_Utente_Value As String _
											 , ByRef DbBusBF_Utente_Value_Check As Boolean _
											 , ByRef DbBusBF_Utente_Value_Stato As String _
											 , ByRef strMsgErr As String) As Boolean
		Dim strDb_Managed As String = ""


		DbBusBF_Arcproc_Value = ""
		DbBusBF_Arcproc_Value_Check = False
		DbBusBF_Arcproc_Value_Stato = "Check:<non valutato>"

		DbBusBF_Azienda_Value = ""
		DbBusBF_Azienda_Value_Check = False
		DbBusBF_Azienda_Value_Stato = "Check:<non valutato>"

		DbBusBF_Ditta_Value = ""
		DbBusBF_Ditta_Value_Check = False
		DbBusBF_Ditta_Value_Stato = "Check:<non valutato>"

		DbBusBF_Utente_Value = ""
		DbBusBF_Utente_Value_Check = False
		DbBusBF_Utente_Value_Stato = "Check:<non valutato>"

		strMsgErr = ""
		Try
			' With no rows, both database links are marked KO and the code jumps straight to the
			' company and user mapping, which still runs.
			If dttBusConn Is Nothing OrElse dttBusConn.Rows.Count <= 0 Then
				DbBusBF_Arcproc_Value_Stato = "Check KO: Connessioni Business in BF non rilevate"
				DbBusBF_Azienda_Value_Stato = "Check KO: Connessioni Business in BF non rilevate"
				GoTo Busf_Ditta_Utente
			End If

			'ARCPROC
			strDb_Managed = NTSCStr(Me.oApp.DbAp.Nome).Trim.ToUpper
			Dim arrDrCurr() As DataRow 'ha solo un elemento
			' Every row with TIPOARCPROC S and DBBUSINESS N sets the displayed value, so the last
			' one is shown. Only a row whose Db equals the current procedure database name,
			' trimmed and case-insensitive, is validated.
			arrDrCurr = dttBusConn.Select("TIPOARCPROC='S' AND DBBUSINESS='N'")
			For Each drCurr As DataRow In arrDrCurr

				'nel BF(appena configurato) restituisco come puntamento a AzPer, il dbProcedura se mi sto valorizzando con un db di tipo AzPer* 
				DbBusBF_Arcproc_Value = NTSCStr(drCurr("Server")) & "." & NTSCStr(drCurr("Db"))

				If NTSCStr(drCurr("Db")).Trim.ToUpper = strDb_Managed Then
					' True marks the procedure database for the round trip; the company loop below
					' passes False.
					If CKIN_GetBusTabCheck(strDb_Managed, True, strMsgErr) = False Then
						DbBusBF_Arcproc_Value_Stato = "Check KO: Link Db Arcproc non validato" & vbCrLf & strMsgErr
					Else
						DbBusBF_Arcproc_Value_Stato = "Check OK: Link Db Arcproc validato"
						DbBusBF_Arcproc_Value_Check = True
					End If
				End If
			Next

			'AZIENDA 
			strDb_Managed = NTSCStr(Me.oApp.Db.Nome).Trim.ToUpper
			Dim arrDrCurrA() As DataRow 'ha solo un elemento
			arrDrCurrA = dttBusConn.Select("TIPOARCPROC='N' AND DBBUSINESS='S'")
			For Each drCurr As DataRow In arrDrCurrA
				' Same scheme for the company: the value shows server.database of the last row
				' with TIPOARCPROC N and DBBUSINESS S.
				DbBusBF_Azienda_Value = NTSCStr(drCurr("Server")) & "." & NTSCStr(drCurr("Db"))

				If NTSCStr(drCurr("Db")).Trim.ToUpper = strDb_Managed Then
					If CKIN_GetBusTabCheck(strDb_Managed, False, strMsgErr) = False Then
						DbBusBF_Azienda_Value_Stato = "Check KO: Link Azienda Business non validato" & vbCrLf & strMsgErr
					Else
						DbBusBF_Azienda_Value_Stato = "Check OK: Link Db Azienda validato"
						DbBusBF_Azienda_Value_Check = True
					End If
				End If
			Next

Busf_Ditta_Utente:


			'DITTA e UTENTE
			Dim strDittaBF As String = ""
			strDittaBF = ""
			' The company mapping takes the company database name and the company code and returns
			' the BF company code in strDittaBF.
			If Me.ocleBusF.CKIN_GetDittaBfByDittaBus(NTSCStr(Me.oApp.Db.Nome) _
													 , Me.oApp.Ditta _
													 , strDittaBF _
													 , strMsgErr) = False Then
				DbBusBF_Ditta_Value_Stato = "Check KO: Link Ditta Business non validato" & vbCrLf & strMsgErr
			Else
				DbBusBF_Ditta_Value = strDittaBF
				DbBusBF_Ditta_Value_Stato = "Check OK: Link Ditta Business validato"
				DbBusBF_Ditta_Value_Check = True
			End If

			Dim strUtenteBF As String = ""
			strUtenteBF = ""
			If Me.ocleBusF.CKIN_GetUtenteBfByUtenteBus(Me.oApp.User.Nome _
													   , strUtenteBF _
													   , strMsgErr) = False Then
				' Unlike the company case, the user KO text does not include strMsgErr.
				DbBusBF_Utente_Value_Stato = "Check KO: Link Utente Business non validato"
			Else
				DbBusBF_Utente_Value = strUtenteBF
				DbBusBF_Utente_Value_Stato = "Check OK: Link Utente Business validato"
				DbBusBF_Utente_Value_Check = True
			End If

			CKIN_DbBusBF = True

		Catch ex As Exception
			strMsgErr = ex.Message
			GoTo Exit_Function_OnError
		End Try
Path_End:
		Exit Function
Exit_Function_OnError:

		CKIN_DbBusBF = False
		GoTo Path_End
	End Function

	''' <summary>
	''' Tests whether host and BF see the same database. A temporary table is created through
	''' oCldCkin, and a row with the database name, a timestamp and a random ten-character ID is
	''' written. BF then reads the table, and a row with the same name and timestamp must carry the
	''' same ID. The table is deleted in Finally whatever happened. The result is True only when the
	''' ID matched; a failed step leaves a reason in strMsgError, and an exception goes to GestErr,
	''' both with the result False.
	''' </summary>
	Public Overridable Function CKIN_GetBusTabCheck(ByVal DbBus_Name As String _
													, bDbBusIsArcProc As Boolean _
													, ByRef strMsgError As String) As Boolean

		Dim CKIN_CheckRunningOK As Boolean = True

		Dim strRandomIDCreated As String
		Dim strTabName As String = "LANBERIA_QQCKIN"
		Dim strDataOra As String = ""
		Dim dttTabCheck As DataTable = Nothing
		Dim CKIN_OperOK As Boolean = False
		Dim CKIN_RandomID As String = ""

		Try
			'Creo tabella temporanea in DB BUSINESS
			If CKIN_CheckRunningOK Then
				If Me.oCldCkin.CKIN_TabCheckCreate(strTabName, bDbBusIsArcProc) = False Then
					strMsgError = "Creazione tabella temporanea fallita"
					CKIN_CheckRunningOK = False
				End If
			End If

			'Valorizzo random_ID correttamente
			If CKIN_CheckRunningOK Then
				' An empty string is the generator's failure signal.
				strRandomIDCreated = CKIN_GetRandomString(10)
				If strRandomIDCreated <> "" Then
					CKIN_RandomID = strRandomIDCreated
				Else
					strMsgError = "Generazione RandomID per tabella temporanea fallita"
					CKIN_CheckRunningOK = False
				End If
			End If

			'Scrivo riga con dato random in DB BUSINESS
			If CKIN_CheckRunningOK Then
				' The timestamp has second precision in the form yyyy-MM-dd HHmmss; together with
				' the database name it selects the rows to compare.
				strDataOra = Now.ToString("yyyy-MM-dd HHmmss")
				If Me.oCldCkin.CKIN_TabCheckUpdate(strTabName, DbBus_Name, strDataOra, CKIN_RandomID, bDbBusIsArcProc) = False Then
					strMsgError = "Aggiornamento tabella temporanea fallito"
					CKIN_CheckRunningOK = False
				End If
			End If

			'Rileggo da DB BF e confronto la tabella temporanea appena scritto da EasyLook
			If CKIN_CheckRunningOK Then
				If Me.ocleBusF.CKIN_GetBusTabCheck(DbBus_Name, strTabName, dttTabCheck, strMsgError) Then
					If Not (dttTabCheck Is Nothing) AndAlso dttTabCheck.Rows.Count >= 0 Then

						' The filter wraps both values with CStrSQL. Every row with the same name
						' and second is scanned, and any one carrying the ID is enough.
						Dim arrDrFilt() As DataRow = dttTabCheck.Select("DbName=" & CStrSQL(DbBus_Name) & " AND DataOra=" & CStrSQL(strDataOra))
						For Each drCurr As DataRow In arrDrFilt
							'Verifico se il tempo corrisponde
							If NTSCStr(drCurr("RandomID")) = CKIN_RandomID Then
								CKIN_OperOK = True
							End If
						Next
					Else
						strMsgError = "Check Link Db BUS<-->BF fallito"
						CKIN_CheckRunningOK = False
					End If
				Else
					strMsgError = "Check Link Db BUS<-->BF fallito"
					CKIN_CheckRunningOK = False
				End If
			End If

			CKIN_GetBusTabCheck = CKIN_OperOK

		Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			Try
				' Deletion errors are swallowed so that they cannot replace the result or an
				' earlier error.
				Me.oCldCkin.CKIN_TabCheckDelete(strTabName, bDbBusIsArcProc)
			Catch

			End Try

		End Try

	End Function

	''' <summary>
	''' Builds a string of lenght characters from codes drawn with Rnd. CInt(Rnd() * 100) yields 0
	''' to 100, and codes below 33 are drawn again, so only codes 33 to 100 appear. For example, Rnd
	''' 0.65 gives 65 and adds "A", while 0.2 gives 20 and is drawn again. A length of zero or less
	''' returns "", which the caller treats as failure.
	''' </summary>
	Private Function CKIN_GetRandomString(lenght As Integer) As String

		Dim intRnd As Integer = 0
		Dim strRet As String = ""

Nuovo_Random:

		Try
			For ii As Integer = 1 To lenght
Nuovo_Random_ii:
				Randomize()
				intRnd = CInt(Rnd() * 100)
				If intRnd < 33 Or intRnd > 125 Then
					GoTo Nuovo_Random_ii
				Else
					strRet = strRet & Chr(intRnd)
				End If
			Next
			CKIN_GetRandomString = strRet
			'fine random
		Catch
			CKIN_GetRandomString = ""
		End Try

	End Function

	''' <summary>
	''' Detaches the BF object by clearing the shared resolve flag and setting ocleBusF to Nothing;
	''' it calls neither Dispose nor RemoveHandler.
	''' </summary>
	Public Overridable Sub CKIN_RimuoviBusf()
		Try
			If Me.ocleBusF IsNot Nothing Then

				'METTO BOOL IN FALSE PER NON RIGENERARE L'EVENTO
				'RESOLVE
				CLEHHBUSF.bResolveEventHandlerTestato = False

				Me.ocleBusF = Nothing

			End If
		Catch
		End Try
	End Sub

	''' <summary>
	''' Writes strValue to strTxtPath, replacing any existing content because append is False. Any
	''' exception, such as a missing folder or no write access, returns False.
	''' </summary>
	Public Overridable Function WriteTxt(ByVal strTxtPath As String _
										 , ByVal strValue As String) As Boolean

		Dim objFileReadOut As IO.StreamWriter

		Try

			objFileReadOut = My.Computer.FileSystem.OpenTextFileWriter(strTxtPath,
																	   False)
			objFileReadOut.Write(strValue)
			objFileReadOut.Close()
			WriteTxt = True
		Catch ex As Exception
			WriteTxt = False
		End Try

	End Function

	''' <summary>
	''' Returns the value of one parameter of a connection string. It returns "" when either input
	''' is empty, the name is not found, the value is empty, or no ';' follows it. For example,
	''' "Provider=X;SERVER=srv1" without a trailing ';' gives "", and "SERVER=;Db=x;" gives ""
	''' because the end position equals the start.
	''' </summary>
	Public Overridable Function EstraiParametroDaConnectionString(ByVal strConnectionString As String,
																  ByVal strParametroDaEstrarre As String) As String
		Try
			If Not (Len(strConnectionString) = 0 Or
					Len(strParametroDaEstrarre) = 0) Then
				Dim intStartPos As Integer
				Dim intEndPos As Integer

				' Only the connection string is upper-cased, so the parameter name must be passed
				' in upper case. The name is searched after a ';' in the string with a ';' put in
				' front, so a parameter at the very start is found too; positions in that string are
				' one more than in the original. Example:
				' "Provider=X;SERVER=srv1;Database=db;" with "SERVER" finds ";SERVER=" at 12, so
				' start = 12 + 8 - 1 = 19. The next ';' is at 23, so the result is Mid(19, 4) =
				' "srv1".
				intStartPos = InStr(1,
									";" & UCase(strConnectionString),
									";" & strParametroDaEstrarre & "=")
				If intStartPos = 0 Then
					Return ""
				End If
				intStartPos += Len(";" & strParametroDaEstrarre & "=") - 1
				intEndPos = InStr(intStartPos,
								  UCase(strConnectionString),
								  ";")
				' The value is cut from the original string, so its case is kept even though the
				' search ran on an upper-cased copy.
				If intEndPos <> 0 And
				   intEndPos > intStartPos Then
					Return Mid(strConnectionString,
							   intStartPos,
							   intEndPos - intStartPos)
				End If
			End If
		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try
		Return ""
	End Function

	''' <summary>
	''' Looks up the company description through oCldCkin.ValCodiceDb on TABANAZ for
	''' strDittaCorrente; if the call throws, the "&lt;NomeDitta&gt;" placeholder is returned.
	''' </summary>
	Public Overridable Function GetBusDittaDescr() As String
		Dim dttTest As New DataTable
		Dim strDesDitta As String = "<NomeDitta>"

		Try
			'ritorna il nome della ditta panthera valorizzando la var ds, se dovesse andare in errore l'apertura di  db ds
			'								viene valorizzata solo la var strCodDitta ritornando cmq qualcosa 
			Me.oCldCkin.ValCodiceDb(strDittaCorrente,
									strDittaCorrente,
									"TABANAZ",
									"S",
									strDesDitta,
									dttTest)

			Return strDesDitta
		Catch ex As Exception
			Return strDesDitta
		End Try

	End Function

	''' <summary>
	''' Short form for callers that do not need the enabled-module report. It passes a fresh list
	''' and throwaway values for those outputs, so that part of the result is discarded. An
	''' exception is reported by GestErr and gives False.
	''' </summary>
	Public Overridable Function CKIN_CheckIntegrazione(ByRef CheckIn_AssBus_Value As List(Of String) _
													   , ByRef CheckIn_AssBus_Value_Check As Boolean _
													   , ByRef CheckIn_AssBus_Value_Stato As String _
													   , ByRef CheckIn_AssBf_Value As List(Of String) _
													   , ByRef CheckIn_AssBf_Value_Check As Boolean _
													   , ByRef CheckIn_AssBf_Value_Stato As String _
													   , ByRef CheckIn_AssMiss_Value As List(Of String) _
													   , ByRef CheckIn_AssMiss_Value_Check As Boolean _
													   , ByRef CheckIn_AssMiss_Value_Stato As String _
													   , ByRef CheckIn_MsgInt_Value As List(Of String) _
													   , ByRef CheckIn_MsgInt_Value_Check As Boolean _
													   , ByRef CheckIn_MsgInt_Value_Stato As String _
													   , ByRef strMsgErr As String) As Boolean
		Dim lstModuliAbilitati As New List(Of String)

		Try

			Return CKIN_CheckIntegrazione(CheckIn_AssBus_Value _
								 , CheckIn_AssBus_Value_Check _
								 , CheckIn_AssBus_Value_Stato _
								 , CheckIn_AssBf_Value _
								 , CheckIn_AssBf_Value_Check _
								 , CheckIn_AssBf_Value_Stato _
								 , CheckIn_AssMiss_Value _
								 , CheckIn_AssMiss_Value_Check _
								 , CheckIn_AssMiss_Value_Stato _
								 , CheckIn_MsgInt_Value _
								 , CheckIn_MsgInt_Value_Check _
								 , CheckIn_MsgInt_Value_Stato _
								 , lstModuliAbilitati _
								 , False _
								 , "" _
								 , strMsgErr)

		Catch ex As Exception
			GestErr(ex, Me, "")
		End Try

	End Function

	''' <summary>
	''' Runs the full integration check. It first lists the non-framework assemblies that
	''' BNHHBUSF.DLL references. It then creates and initialises a fresh BF object while CLEHHBUSF
	''' records what the assembly resolver loads. Finally it turns the shared
	''' CKIN_cNewCheckIntegrazione collections into five reports: host assemblies, BF assemblies
	''' found, BF assemblies missing, integration messages and enabled modules. The BF object is
	''' disposed and ocleBusF cleared in Finally, so later delegating checks need a new instance.
	''' </summary>
	Public Overridable Function CKIN_CheckIntegrazione(ByRef CheckIn_AssBus_Value As List(Of String) _
													   , ByRef CheckIn_AssBus_Value_Check As Boolean _
													   , ByRef CheckIn_AssBus_Value_Stato As String _
													   , ByRef CheckIn_AssBf_Value As List(Of String) _
													   , ByRef CheckIn_AssBf_Value_Check As Boolean _
													   , ByRef CheckIn_AssBf_Value_Stato As String _
													   , ByRef CheckIn_AssMiss_Value As List(Of String) _
													   , ByRef CheckIn_AssMiss_Value_Check As Boolean _
													   , ByRef CheckIn_AssMiss_Value_Stato As String _
													   , ByRef CheckIn_MsgInt_Value As List(Of String) _
													   , ByRef CheckIn_MsgInt_Value_Check As Boolean _
													   , ByRef CheckIn_MsgInt_Value_Stato As String _
													   , ByRef CheckIn_ModAbil_Value As List(Of String) _
													   , ByRef CheckIn_ModAbil_Value_Check As Boolean _
													   , ByRef CheckIn_ModAbil_Value_Stato As String _
													   , ByRef strMsgErr As String) As Boolean
		Dim strFolderBeHhBusf As String = ""
		'anteprima check integrazione BF/BUS
		'----------------------------------------
		Dim AssemblyArrayAnteprimaCI_Cache As New List(Of String)
		Dim AssemblyArrayAnteprimaCI_NotFound As New List(Of String)

		' The lists are cleared before the Try, so each must be an existing list; a Nothing list
		' throws straight to the caller.
		CheckIn_AssBus_Value.Clear()
		CheckIn_AssBus_Value_Check = False
		CheckIn_AssBus_Value_Stato = "Check:<non valutato>"

		CheckIn_AssBf_Value.Clear()
		CheckIn_AssBf_Value_Check = False
		CheckIn_AssBf_Value_Stato = "Check:<non valutato>"

		CheckIn_AssMiss_Value.Clear()
		CheckIn_AssMiss_Value_Check = False
		CheckIn_AssMiss_Value_Stato = "Check:<non valutato>"

		CheckIn_MsgInt_Value.Clear()
		CheckIn_MsgInt_Value_Check = False
		CheckIn_MsgInt_Value_Stato = "Check:<non valutato>"

		CheckIn_ModAbil_Value.Clear()
		CheckIn_ModAbil_Value_Check = False
		CheckIn_ModAbil_Value_Stato = "Check:<non valutato>"

		strMsgErr = ""

		Try

			'----------------------------------------------------------------------
			' carico gli assembly dalla cartella del processo corrente
			strFolderBeHhBusf = System.IO.Path.GetDirectoryName(Process.GetCurrentProcess.MainModule.FileName)

			'recupero la lista degli assembly mancanti dalla BNHHBUSF.dll, TRA GLI ASSEMBLY MANCANTI, TUTTI QUELLI CHE COMINCIANO PER System o DevEpress o Microsoft o mscorlib non gli do peso
			For Each asm As System.Reflection.AssemblyName In System.Reflection.Assembly.ReflectionOnlyLoadFrom(IO.Path.Combine(strFolderBeHhBusf, "BNHHBUSF.DLL")).GetReferencedAssemblies
				' Names containing "DevExpress.", "System." or "Microsoft." anywhere, plus exactly
				' "System" and "mscorlib", are skipped. For example, "System.Data" is skipped
				' while "Foo.Core" is kept, and a kept name is filed as present or absent
				' according to whether Foo.Core.dll exists next to the executable.
				If asm.Name.Contains("DevExpress.") = False And asm.Name.Contains("System.") = False And asm.Name <> "System" And asm.Name.Contains("Microsoft.") = False And asm.Name <> "mscorlib" Then
					If IO.File.Exists(IO.Path.Combine(strFolderBeHhBusf, asm.Name & ".dll")) Then
						AssemblyArrayAnteprimaCI_Cache.Add(asm.Name)
					Else
						AssemblyArrayAnteprimaCI_NotFound.Add(asm.Name)
					End If
				End If
			Next

			'andrà a rimuovere eventuali falso negativi ottenuti da Resolve ( ci sono???? )
			CLEHHBUSF.CKIN_cNewCheckIntegrazione.Clear()

			' These shared flags are read by CLEHHBUSF while the check is active. The first is set
			' back to False after instantiation, or when IstanziaObjBusf returns False.
			CLEHHBUSF.CKIN_bNewCheckIntegrazione = True
			CLEHHBUSF.CKIN_bResolveHandlerOneDone = False

			'carico subito gli assembly mancanti nella lista che usa il BE 
			For Each dllName As String In AssemblyArrayAnteprimaCI_Cache
				CLEHHBUSF.CKIN_cNewCheckIntegrazione.AssemblyBusList.Add(New CKIN_AssemblyBusfItem(dllName,
																								   strFolderBeHhBusf,
																								   False))
			Next

			' Absent assemblies are handed directly to the resolver, each as a name followed by a
			' comma; present ones were registered above with False as the third argument.
			For Each dllName As String In AssemblyArrayAnteprimaCI_NotFound
				CLEHHBUSF.ResolveEventHandler(Nothing, New ResolveEventArgs(dllName & ","))
			Next

			'forzo il resolve evente in modo che carichi l'oggetto attraverso il resolve event da bnhhbusf.dll e tutte le DLL necessarie
			CLEHHBUSF.bResolveEventHandlerTestato = True
			' The resolver is attached with remove-then-add, as in CKIN_IstanziaBusf, before the
			' BF object is created, so assembly loads that fail during creation raise it.
			RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
			AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler

			Try
				' An exception escaping IstanziaObjBusf is handled like a False result: an error
				' item is added and False is returned after Finally disposes whatever was created.
				If IstanziaObjBusf() = False Then
					CLEHHBUSF.CKIN_cNewCheckIntegrazione.ErrorList.Add(New CKIN_ErrorItem("Oggetto BEHHBUSF non creato, check integrazione non completato",
																						  True))
					CLEHHBUSF.CKIN_bNewCheckIntegrazione = False
					Return False
				End If
			Catch
				CLEHHBUSF.CKIN_cNewCheckIntegrazione.ErrorList.Add(New CKIN_ErrorItem("Oggetto BEHHBUSF non creato, check integrazione non completato",
																					  True))
				Return False
			End Try

			' Inizializzazione is called only when an object exists.
			If Not (Me.ocleBusF Is Nothing) Then
				'apertura autenticazione
				Me.ocleBusF.Inizializzazione()
			End If

			CLEHHBUSF.CKIN_bNewCheckIntegrazione = False

			' A failed instantiation has already returned False, so ocleBusF is set here.
			CheckIn_ModAbil_Value.Add("Modulo Integrazione Business: " & _
									  If(Me.ocleBusF.IsIntegrazioneAttiva,
										 "Attivo",
										 "Non attivo").ToString)
			CheckIn_ModAbil_Value.Add("Modulo Archiviazione : " & _
									  If(Me.ocleBusF.IsModuloArchiAbilitato,
										 "Attivo",
										 "Non attivo"))
			CheckIn_ModAbil_Value.Add("Modulo Fattura Elettronica: " & _
									  If(Me.ocleBusF.IsModuloFatturazioneElettronicaAbilitato,
										 "Attivo",
										 "Non attivo"))
			CheckIn_ModAbil_Value.Add("Modulo Integrazione con Intermediari : " & _
									  If(Me.ocleBusF.IsModuloDocEasyAbilitato,
										 "Attivo",
										 "Non attivo"))
			CheckIn_ModAbil_Value.Add("Modulo Integrazione MS Outlook e E-Mail integrata : " & _
									  If(Me.ocleBusF.IsModuloArchiviazioneEmailAbilitato,
										 "Attivo",
										 "Non attivo"))
			CheckIn_ModAbil_Value.Add("Modulo Ordini NSO: " & _
									  If(Me.ocleBusF.IsModuloNsoAbilitato,
										 "Attivo",
										 "Non attivo"))

			' The module check depends only on the integration and archiving modules; the other
			' four are reported but do not affect it.
			If Me.ocleBusF.IsIntegrazioneAttiva AndAlso Me.ocleBusF.IsModuloArchiAbilitato Then
				CheckIn_ModAbil_Value_Check = True
				CheckIn_ModAbil_Value_Stato = "Check:OK"
			Else
				CheckIn_ModAbil_Value_Check = False
				CheckIn_ModAbil_Value_Stato = "Check:KO"
			End If

			'CARICAMENTO ASSEMBLY CON GET AND STORE VERSIONS DA BE
			CheckIn_AssBus_Value_Check = True
			CheckIn_AssBus_Value_Stato = "Check:OK"

			' AssBus has no KO case: every entry of AssemblyBusList is listed and the status stays
			' OK.
			For Each CKIN_cAssemblyBusfItem As CKIN_AssemblyBusfItem In CLEHHBUSF.CKIN_cNewCheckIntegrazione.AssemblyBusList
				CheckIn_AssBus_Value.Add(CKIN_cAssemblyBusfItem.Name)

			Next

			CheckIn_AssBf_Value_Check = True
			CheckIn_AssBf_Value_Stato = "Check:OK"

			CheckIn_AssMiss_Value_Check = True
			CheckIn_AssMiss_Value_Stato = "Check:OK"

			' Each BF assembly goes to the found list or the missing list according to its Found
			' flag. A single missing assembly is enough to mark both AssBf and AssMiss KO.
			For Each CKIN_cAssemblyBusfItem As CKIN_AssemblyBusfItem In CLEHHBUSF.CKIN_cNewCheckIntegrazione.AssemblyBfList
				If CKIN_cAssemblyBusfItem.Found Then
					CheckIn_AssBf_Value.Add(CKIN_cAssemblyBusfItem.Name)

				Else

					CheckIn_AssMiss_Value.Add(CKIN_cAssemblyBusfItem.Name)
					CheckIn_AssBf_Value_Check = False
					CheckIn_AssBf_Value_Stato = "Check:KO"
					CheckIn_AssMiss_Value_Check = False
					CheckIn_AssMiss_Value_Stato = "Check:KO"

				End If

			Next

			CheckIn_MsgInt_Value_Check = True
			CheckIn_MsgInt_Value_Stato = "Check:OK"

			' Every message is listed, but only items flagged IsError turn the status KO, so
			' non-error items alone keep it OK.
			For Each CKIN_cErrorItem In CLEHHBUSF.CKIN_cNewCheckIntegrazione.ErrorList
				CheckIn_MsgInt_Value.Add(CKIN_cErrorItem.Msg)

				If CKIN_cErrorItem.IsError Then
					CheckIn_MsgInt_Value_Check = False
					CheckIn_MsgInt_Value_Stato = "Check:KO"
				End If
			Next

			'---------------------------------------------------------------------------------

			CKIN_CheckIntegrazione = True


		Catch ex As Exception
			strMsgErr = ex.Message
			GoTo Exit_Function_OnError

		Finally
			' Runs after success, failure and the early returns. The resolve flag is cleared and
			' the BF object is disposed and released, with errors ignored, for instance when
			' ocleBusF is already Nothing.
			CLEHHBUSF.bResolveEventHandlerTestato = False
			Try
				Me.ocleBusF.Dispose()
				Me.ocleBusF = Nothing
			Catch
			End Try
		End Try

Exit_Function:
		Exit Function

' Only the Catch reaches this label; the early returns inside the Try have already produced False.
Exit_Function_OnError:
		CKIN_CheckIntegrazione = False
		GoTo Exit_Function


	End Function

End Class

' Creates a new customer or supplier ledger account for the current company during document
' import, and holds registry-access declarations, shared integration-check state and other fields
' used across the rest of the partial class. CreaClienteFornitore checks the company and the
' mastro, works out the next account code, and checks that code and any general registry code
' against existing records. It then drives a customer entity from CreaClie through opening,
' building the new row, filling it and saving it. Every database lookup goes through ocldHhBusF.
' Most refusals are reported through err while still returning True, so the caller can continue
' the import.
Imports System.Data.Odbc
Imports System.Data.Oledb
Imports System.IO
Imports System.Data.SqlClient
Imports System.Threading.Thread
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports Lanveren.Sdk.IntegrazioneSdk
Imports System.Math
Imports Lanveren.BusinessFile.Utility
Imports BEHHCRAR
Imports Microsoft.Win32

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN
    ''' <summary>
    ''' Registry access-right masks for the samDesired argument of RegOpenKeyEx; the WOW64 flags
    ''' select the 32-bit or 64-bit registry view, and KEY_WOW64_RES is the two combined.
    ''' </summary>
    Public Const KEY_QUERY_VALUE As Integer = &H1
    Public Const KEY_SET_VALUE As Integer = &H2
    Public Const KEY_CREATE_SUB_KEY As Integer = &H4
    Public Const KEY_ENUMERATE_SUB_KEYS As Integer = &H8
    Public Const KEY_NOTIFY As Integer = &H10
    Public Const KEY_CREATE_LINK As Integer = &H20
    Public Const KEY_WOW64_32KEY As Integer = &H200
    Public Const KEY_WOW64_64KEY As Integer = &H100
    Public Const KEY_WOW64_RES As Integer = &H300
    ''' <summary>
    ''' Data-access object used by every lookup in CreaClienteFornitore; if it is not assigned, the
    ''' first lookup raises an exception that ends in GestErr.
    ''' </summary>
    Public ocldHhBusF As CLDHHBUSF
    Public Const CRC As String = "<CRC_KEY>"
    Public Shared bResolveEventHandlerTestato As Boolean = False 'Una volta risolta la DLL non ripete l'informazione

    Public dtLottiAllPreElab As System.Data.DataTable
    Public objSdk As ClsIntegrazioneSdk
    Public oSecurity As Lanveren.BusinessObject.GestoreFramework.ClsSecurity
    Public _oCleEntity As CLE__BASN
    Public _frmChiamante As FRM__CHIL
    Public _oCleBfut As CLEQQBFUT
    Public _oCleAgdb As CLEQQAGDB

    Public Const STATO_ARCHIVIATO_COD As String = "ARC"
    Public Const STATO_FIRMATO_COD As String = "FIR"
    Public Const EVENTO_APERTURA_FILE_SBC As String = "hhntsp_apri_file_sbc"
    Public Const TipoCaAttivaCA As String = "CA"
    Public Const TipoCaAttivaCADC As String = "CADC"

    Private _nInvertiFMmonorata As Integer
    Private _strCodPagaArt62_30GG As String
    Private _strCodPagaArt62_60GG As String

    ' MSG_LICENZE_ESAURITE: declared in CLEHHBUSF_OrdiniChiavi.vb.
'    Public Const MSG_LICENZE_ESAURITE =
'        "Attenzione! " & vbNewLine &
'        "E' stato raggiunto il limite massimo delle attivazioni per utente dei Moduli contenuti nella licenza di Business File." & vbNewLine &
'        "Tutte le funzionalità integrate con Business File sono disattivate. " & vbNewLine &
'        "Verificare che non siano aperti più programmi di Business File rispetto al numero di utenze acquistate controllando il numero di utenti connessi con il programma di verifica"

    Private cnTimer As System.Timers.Timer

    ''' <summary>
    ''' Declare Auto lets the runtime pick the ANSI or Unicode entry point; callers combine the KEY_
    ''' masks above for samDesired.
    ''' </summary>
    Public Declare Auto Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyEx" (ByVal hKey As IntPtr, ByRef lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    Public Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As IntPtr) As Integer

    <System.Runtime.InteropServices.DllImport("advapi32.dll", EntryPoint:="RegQueryValueEx", SetLastError:=True)>
    Public Shared Function RegQueryValueEx(ByVal hKey As IntPtr, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As System.Text.StringBuilder, ByRef lpcbData As Integer) As Integer
    End Function

    ''' <summary>
    ''' The predefined root handles HKEY_LOCAL_MACHINE (0x80000002) and HKEY_CURRENT_USER
    ''' (0x80000001), written as signed 32-bit values so they fit in an IntPtr.
    ''' </summary>
    Public Shared HKEY_LOCAL_MACHINE As IntPtr = New IntPtr(-2147483646)
    Public Shared HKEY_CURRENT_USER As IntPtr = New IntPtr(-2147483647)
    'FINE GESTIONE REGISTRY

    Public Shared CKIN_cAssemblyBusfItem As CKIN_AssemblyBusfItem
    Public Shared CKIN_cErrorItem As CKIN_ErrorItem
    ''' <summary>
    ''' These Shared fields keep integration-check results and assembly-resolution state for the
    ''' whole process, so every instance of the class sees the same values.
    ''' </summary>
    Public Shared CKIN_cNewCheckIntegrazione As New CKIN_EsitoCheckIntegrazione
    Public Shared CKIN_bNewCheckIntegrazione As Boolean = False
    Public Shared CKIN_bResolveHandlerOneDone As Boolean = False
    Public Shared htAssemblyReferences As New Hashtable

    Public Shared pathBF As String = ""
    Public Shared chkBF As Boolean = False

    Public Shared bBatchExt As Boolean = False
    Public Shared _NomeKeyLANVEREN As String = ""


    ''' <summary>
    ''' Returns False only when the current company is missing from TABANAZ or an exception reaches
    ''' GestErr. Every other refusal sets err, usually logs it, and returns True, so the import goes
    ''' on without a new account. lConto is written only after a successful save.
    ''' </summary>
    Public Overridable Function CreaClienteFornitore(strPariva As String, strCodfis As String, strPaese As String, ByRef lConto As Integer, strTipoCF As String, strRagioneSociale As String, nMastro As Integer, drInfoAnagrafica As DataRow, ByRef err As String) As Boolean

        Dim nAnag As Integer = 0
        Dim nLead As Integer = 0
        Dim stbTemp As New Data.DataTable
        Dim lConto_Temp As Integer
        Dim strDescrEstesa As String = ""
        Dim strDescrSottoconto As String = ""
        Dim nReturnValue As Integer = 0
        Dim bCalcolacod As Boolean = False
        Dim dsContoCorrente As New DataSet
        Dim dtAzienda As New DataTable

        Dim oCleClie As CLE__CLIE = Nothing

        Try
            ' A blank business name stops before any database access and leaves lConto unchanged.
            If strRagioneSociale.Trim = "" Then
                err = "Ragione sociale non valorizzata, cliente/fornitore non creato"
                Return True
            End If

            ' The company row supplies tb_azcodpcon for the mastro check and tb_flriccf for
            ' choosing how the general registry code is verified.
            Call ocldHhBusF.ValCodiceDb(strDittaCorrente, strDittaCorrente, "TABANAZ", "S", "", dtAzienda, "", "", "")

            If dtAzienda.Rows.Count = 0 Then
                Call ThrowRemoteEvent(New NTSEventArgs("", oApp.Tr(Me, 131667038367592188, "La ditta corrente non risulta codificata nella tabelle" & vbNewLine & "delle ditte, impossibile proseguire.")))
                err = "La ditta corrente non risulta codificata nella tabelle" & vbNewLine & "delle ditte, impossibile proseguire."
                Return False
            End If

            ' A failure to create or open the entity returns True without setting err.
            If Not Me.CreaClie(oCleClie) Then Return True

            If Not ApriClie(oCleClie, dsContoCorrente) Then Return True

            ' These settings are made before TestMastro, so the entity works with the requested
            ' customer (C) or supplier (F) type and proposes a new account.
            oCleClie.strOrderBy = ""
            oCleClie.bNuovoContoProposto = True
            oCleClie.strTipoConto = strTipoCF

            'gestisco la regola del documento
            If Not oCleClie.TestMastro(nMastro, strDescrSottoconto, NTSCStr(dtAzienda.Rows(0)("tb_azcodpcon")), oCleClie.strTipoConto, nReturnValue) Then
                Me.LogWrite(oApp.Tr(Me, 128969755729221932, "Codice mastro |" & nMastro & "| non corretto (inesistente o di tipo cliente/fornitore non compatibile)." & vbNewLine & "Impossibile creare il nuovo conto: si procede ugualmente all'importazione del documento."), True)
                err = "Codice mastro |" & nMastro & "| non corretto (inesistente o di tipo cliente/fornitore non compatibile)." & vbNewLine & "Impossibile creare il nuovo conto: si procede ugualmente all'importazione del documento."
                Return True
            End If

            ' nReturnValue is the next sequence number from TestMastro. It must stay below the
            ' per-mastro width, or the new code would spill into the next mastro's range.
            If nReturnValue >= oCleClie.GetMaxLenNewConto(nMastro) Then
                Me.LogWrite(oApp.Tr(Me, 128969756177045896, "Mastro |" & nMastro & "| esaurito: indicare un nuovo mastro in 'Personalizzazione fattura elettronica' per la creazione dei " & NTSCStr(IIf(strTipoCF = "F", " fornitori", "clienti")) & "." & vbNewLine & "Impossibile creare il nuovo conto: si procede ugualmente all'importazione del documento."), True)
                err = "Mastro |" & nMastro & "| esaurito: indicare un nuovo mastro in 'Personalizzazione fattura elettronica' per la creazione dei " & NTSCStr(IIf(strTipoCF = "F", " fornitori", "clienti")) & "." & vbNewLine & "Impossibile creare il nuovo conto: si procede ugualmente all'importazione del documento."
                Return True
            End If

            ' The account code is the mastro scaled by that width plus the sequence. For example,
            ' with a width of 100000, mastro 401 and sequence 23, the code is 401 * 100000 + 23 =
            ' 40100023.
            lConto_Temp = (nMastro * oCleClie.GetMaxLenNewConto(nMastro)) + nReturnValue

            ' Catches numbering that lags behind ANAGRA, which would otherwise make the save
            ' collide with an existing account.
            Call ocldHhBusF.ValCodiceDb(NTSCStr(lConto_Temp), strDittaCorrente, "ANAGRA", "N", "", stbTemp, "", "", "")
            If stbTemp.Rows.Count > 0 Then
                Me.LogWrite(oApp.Tr(Me, 131969678953541755, "Il codice conto proposto '|" & lConto_Temp & "|' è già esistente in anagrafica. Verificare ed eventualmente correggere le numerazioni ditta. Creazione conto non possibile."), True)
                err = "Il codice conto proposto '|" & lConto_Temp & "|' è già esistente in anagrafica. Verificare ed eventualmente correggere le numerazioni ditta. Creazione conto non possibile."
                Return True
            End If

            ' An existing general registry entry with the same VAT number or tax code is linked
            ' rather than creating a new one. For a customer with no such entry, a matching lead
            ' is looked up so the account can refer to it.
            If Not ocldHhBusF.CercaAnagenDaPivaCodf(strDittaCorrente, strPariva, strCodfis, stbTemp, "") Then Return True

            If stbTemp.Rows.Count > 0 Then
                nAnag = NTSCInt(stbTemp.Rows(0)("ag_codanag"))
            Else
                'possibile lead 
                If strTipoCF = "C" Then
                    If Not ocldHhBusF.CercaLeadDaPivaCodf(strDittaCorrente, strPariva, strCodfis, stbTemp) Then Return True
                    If stbTemp.Rows.Count > 0 Then
                        nLead = NTSCInt(stbTemp.Rows(0)("le_codlead"))
                    End If
                End If
            End If

            ' This runs only when the entity manages general registry entries and none was found.
            ' If tb_flriccf is not 'S', the new entry is checked under the account code itself;
            ' otherwise it is checked under the next 'AG' numbering progressive. A code already in
            ' use stops creation with err set.
            If oCleClie.bAnagen And nAnag = 0 Then
                If NTSCStr(dtAzienda.Rows(0)("tb_flriccf")) <> "S" Then
                    'devo controllare che non esista già un'anagrafica generale, in caso negativo devo crearla
                    Call ocldHhBusF.ValCodiceDb(lConto_Temp.ToString(), strDittaCorrente, "ANAGEN", "N", "", stbTemp, "", "", "")
                    If stbTemp.Rows.Count > 0 Then
                        err = "Il codice proposto per la nuova anagrafica generale '|" & lConto_Temp & "|' è già esistente. Impossibile creare il conto e la relativa anagrafica generale."
                        Me.LogWrite(oApp.Tr(Me, 128376063050950000, "Il codice proposto per la nuova anagrafica generale '|" & lConto_Temp & "|' è già esistente. Impossibile creare il conto e la relativa anagrafica generale."), True)
                        Return True
                    End If
                Else
                    'Recupero il progressivo da attribuire alla nuova anagrafica generale
                    Dim nProgr As Integer = ocldHhBusF.LegNumg("AG", " ", 0, True)

                    Call ocldHhBusF.ValCodiceDb(NTSCStr(nProgr), strDittaCorrente, "ANAGEN", "N", "", stbTemp, "", "", "")
                    If stbTemp.Rows.Count > 0 Then
                        err = "Il progressivo da attribuire alla nuova anagrafica generale letto dalla tabella numerazioni '|" & nProgr & "|' risulta essere già usato. Verificare ed eventualmente correggere la tabella numerazioni. Impossibile creare il conto e la relativa anagrafica generale."
                        Me.LogWrite(oApp.Tr(Me, 131969693065984080, "Il progressivo da attribuire alla nuova anagrafica generale letto dalla tabella numerazioni '|" & nProgr & "|' risulta essere già usato. Verificare ed eventualmente correggere la tabella numerazioni. Impossibile creare il conto e la relativa anagrafica generale."), True)
                        Return True
                    End If
                End If
            End If

            ' Opens the entity on the proposed code; from here ANAGRA row 0 is the record being
            ' built, and NuovoAnagra links it to the mastro, the registry entry and the lead.
            If Not oCleClie.Apri(strDittaCorrente, True, lConto_Temp, strDescrEstesa, dsContoCorrente) Then Return True

            oCleClie.lLead = nLead

            If Not oCleClie.NuovoAnagra(lConto_Temp, nMastro, nAnag, oCleClie.lLead, strDescrSottoconto, dsContoCorrente.Tables("ANAGRA").Rows(0)) Then Return True

            ' Accepting here makes the values set by NuovoAnagra the baseline, and nCurRow points
            ' the entity at row 0 before the unbound columns are loaded.
            dsContoCorrente.AcceptChanges()
            oCleClie.nCurRow = 0

            If Not oCleClie.CaricaColonneUnbound(dsContoCorrente.Tables("ANAGRA").Rows(0), bCalcolacod) Then Return True

            ' After the AcceptChanges above, the row is normally no longer Added, so changes made
            ' by CaricaColonneUnbound are accepted as well. bHasChanges is then forced to True so
            ' the save still treats the account as changed.
            If dsContoCorrente.Tables("ANAGRA").Rows(0).RowState <> DataRowState.Added Then dsContoCorrente.Tables("ANAGRA").Rows(0).AcceptChanges()
            oCleClie.bHasChanges = True

            ' Data from the imported document (country, VAT number, tax code, name and the extra
            ' information row) is applied after the defaults, then Salva(False) writes the
            ' account.
            If Not ImpostaDatiConto(oCleClie, dsContoCorrente, strPaese, strPariva, strCodfis, strRagioneSociale, drInfoAnagrafica) Then Return True

            If Not oCleClie.Salva(False) Then Return True

            lConto = lConto_Temp
            Me.LogWrite(oApp.Tr(Me, 131889266692961253, "Creato nuovo conto " & NTSCStr(IIf(strTipoCF = "F", "fornitore", "cliente")) & " |" & lConto & "| - " & "|" & NTSCStr(dsContoCorrente.Tables("ANAGRA").Rows(0)("an_descr1")) & "|"), True)
            Return True
        Catch ex As Exception
            ' After GestErr the function ends without a Return, so the caller receives False.
            GestErr(ex, Me, "")
        End Try
    End Function


    ''' <summary>
    ''' Supplies a ready customer entity. An instance passed in is kept and only switched to the
    ''' current company; otherwise one is created from the BNHHBUS library and initialised. Returns
    ''' False when creation or Init fails.
    ''' </summary>
    Public Overridable Function CreaClie(ByRef oCleClie As CLE__CLIE) As Boolean

        Dim strSQL As String
        Dim myEntity As Object

        Try
            If oCleClie IsNot Nothing Then
                oCleClie.strDittaCorrente = strDittaCorrente
                Return True
            End If

            strSQL = ""
            myEntity = Nothing

            ' On failure, strSQL is written to the log together with the creation error message.
            If Not (NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNHHBUS", "BE__CLIE", myEntity, strSQL, False, "", "")) Then
                LogWrite(oApp.Tr(Me, 131889083073913850, "ERRORE in fase di creazione Entity: " & vbNewLine & "|" & strSQL & "|"), True)
                Return False
            End If

            oCleClie = CType(myEntity, CLE__CLIE)
            If Not oCleClie.Init(oApp, Nothing, oCleComm, "", False, "", "") Then Return False

            oCleClie.strDittaCorrente = strDittaCorrente
            Return True
        Catch ex As Exception
            ' Exceptions go to GestErr, and the function then returns False.
            GestErr(ex, Me, "")
        End Try
    End Function
End Class

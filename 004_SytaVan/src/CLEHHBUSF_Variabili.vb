' Partial class CLEHHBUSF, built on CLE__BASN, holds the shared public flags and counters for the
' business-file layer, plus a set of entry points that work on that state. ImpostaDatiConto copies
' personal data from a loosely structured DataRow into the ANAGRA row and the DESTDIV rows of a
' customer DataSet, and derives the VAT subject type and the person type on the way. NSO_Cancella,
' PrimaNota_CancellaRegistrazioneVisPart and AggiornaParametriFe pass their work to the data layer
' or the database-update object and report failure through their return value. New wires assembly
' resolution, and Init must run before the other members because it creates the data layer object
' ocldHhBusF and gives hhdttFormule its columns. GetBusVer reads a version number from a key=value
' text file whose folder comes from the registry.
#Region "Imports"

Imports System
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math
Imports BusinessFile

Imports Microsoft.Win32
Imports System.Windows.Forms
Imports System.Linq

Imports Lanveren.BusinessFile.Utility.UtilityMultiAzienda

#End Region

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

#Region "Variabili"

    ''' <summary>
    ''' Starts with no columns: Init adds the string columns Report, REP, Formula, FormulaNome and
    ''' Valore and then calls AcceptChanges, so rows can only be added after Init has run.
    ''' </summary>
    Public hhdttFormule As New DataTable

    ''' <summary>
    ''' Upper length limit for a tax code built from country prefix plus VAT number in the
    ''' tax-representative destination.
    ''' </summary>
    ' KEY_NOTIFY: declared in CLEHHBUSF.vb.
'    Public Const KEY_NOTIFY = 16

    Public businessFileAttivo As enumBusinessFileAttivo = enumBusinessFileAttivo.NON_TESTATO
    Public hhformlulereg As New DataTable

    Public bVisMsgBusFileNoMappatura As Boolean = True
    Public bVisMsgBusFileArchAutoGiaFirmata As Boolean = True
    Public bVisMsgBusFileArchAutoAssociataALotti As Boolean = True
    Public bStampaBarcodeDirettamenteSuCarta As Boolean = False
    Public bCollegaTestateConRighe As Boolean = True
    Public bVisualizzaDocTutteVersioniOfferteCRM As Boolean = True
    Public bIstanzaSingolaBF As Boolean = False
    Public bArchEmailSalvataggioAutomatico As Boolean = True
    Public bArchEmailNascondiFormArchiviazione As Boolean = True
    Public bDisabilitaArchMailInviate As Boolean = False
    Public bCollegaRigheOffertaImpegno As Boolean = False
    Public bCollegaTestaOffertaImpegno As Boolean = False
    Public sAggiornaRigheOfferte As String = ""
    Public bVisualizzaTastoBarcodeSpecifici As Boolean = False
    Public bVisualizzaTastoBarcodeGenerici As Boolean = False
    Public bVisualizzaTastoZoomFattElettrPass As Boolean = False
    Public bVisualizzaTastoArchiviazione As Boolean = False
    Public bBarcodeStampato As Boolean = False
    Public bBarcodeGenericoInserito As Boolean = False
    Public bControlloBarcodeStampato_BNCGPRIN As Boolean = False
    Public bControlloBarcodeStampato_BNVEFDIN As Boolean = False
    Public bControlloBarcodeStampato_BNVEFDIN2 As Boolean = False
    Public bControlloBarcodeStampato_BNVEBOLL As Boolean = False
    Public bControlloBarcodeStampato_BNORGSOR As Boolean = False
    ''' <summary>
    ''' Message text kept as a public field, so callers can read it or replace it before it is
    ''' shown.
    ''' </summary>
    Public MsgBarcodeNonStampato As String = "Attenzione! La funzione di stampa Barcode non è stata eseguita o non è stato associato alcun Barcode generico. " &
                                             "Per effettuare l'operazione rientrare nel documento"
    Public nDescrRegPNAuto As Int32 = 0
    Public _idArchRighePerDocNuovi As Int32 = 0
    Public _numPreSalvataggioOffertaCRM As Int32 = 0
    Public _revPreSalvataggioOffertaCRM As Int32 = 0

    Public bPrimaNotaAperturaBFDopoSalvataggio As Boolean = False

    Public sApriVefe As String = ""
    Public bBusinessFileAttivoAll As Boolean = True

#End Region

#Region "Oggetti condivisi tra Business e BusinessFile"

    ' ObjAggiornamentoDB: declared in CLEHHBUSF_Proprieta.vb (with its backing field).
'    Public Overridable Property ObjAggiornamentoDB As CLEQQAGDB

#End Region


    ' BusinessFile.
    Public stringToFind As String = String.Empty

    Public bSaltaMsgArchAutomaticaBF As Boolean = False

    Public _EnableShowLicenseFailureMessageDaToolbar As Boolean = False
    Public _EnableShowLicenseFailureMessageCreateToolbar As Boolean = False
    Public _BusFCalledBySalva As Boolean = False

    ''' <summary>
    ''' Returns True only when every step succeeds. Any exception goes to GestErr, and the function
    ''' then ends with its default value False. dsClie must contain an ANAGRA table with at least
    ''' one row and a DESTDIV table. oCleClie supplies the destination codes lDestdomf and
    ''' lDestresan and receives bRiscriviDestdiv. The parameters ragioneSociale, _paese, piva and
    ''' codFisc take precedence, and drInfoAnagrafica fills the other fields.
    ''' </summary>
    Public Overridable Function ImpostaDatiConto(ByRef oCleClie As CLE__CLIE, ByRef dsClie As DataSet, ByVal _paese As String, ByVal piva As String, ByVal codFisc As String, ByVal ragioneSociale As String, ByVal drInfoAnagrafica As DataRow) As Boolean
        Dim strRagioneSociale As String = ""
        Dim strNome1 As String = ""
        Dim strNome2 As String = ""
        Dim strIndir As String = ""
        Dim strNumCivico As String = ""
        Dim strCap As String = ""
        Dim strCitta As String = ""
        Dim strProv As String = ""
        Dim strStato As String = ""
        Dim strTelefono As String = ""
        Dim strEmail As String = ""
        Dim strFax As String = ""
        Dim strTitolo As String = ""
        Dim strCodeOri As String = ""
        Dim strPaese As String = ""

        Dim strPiva As String = ""
        Dim strCodFisc As String = ""
        Dim strCodDestinatario As String = ""

        Dim strStbOrIndir As String = ""
        Dim strStbOrNumCiv As String = ""
        Dim strStbOrCAP As String = ""
        Dim strStbOrCitta As String = ""
        Dim strStbOrProv As String = ""
        Dim strStbOrStato As String = ""

        Dim strRfDenom As String = ""
        Dim strRfNome As String = ""
        Dim strRfCognome As String = ""
        Dim strRfPariva As String = ""
        Dim strRfStato As String = ""

        Dim dtStati As New DataTable

        Try
            'Popola le informazioni da richiamare poi sulla Ditta
            strRagioneSociale = ragioneSociale
            strPaese = _paese
            strPiva = piva
            strCodFisc = codFisc
            strNome1 = ""
            strNome2 = ""
            strCap = ""
            strCitta = ""
            strProv = ""
            strStato = ""
            strTelefono = ""
            strEmail = ""
            strFax = ""
            strTitolo = ""
            strCodeOri = ""
            strStbOrIndir = ""
            strStbOrNumCiv = ""
            strStbOrCAP = ""
            strStbOrCitta = ""
            strStbOrProv = ""
            strStbOrStato = ""
            strRfDenom = ""
            strRfNome = ""
            strRfCognome = ""
            strRfPariva = ""
            strRfStato = ""
            strIndir = ""
            strCodDestinatario = ""

            ' Every column is optional. A column that is missing from the row's table leaves its
            ' local value as "", and each value that is copied is trimmed.
            If Not drInfoAnagrafica Is Nothing Then
                If drInfoAnagrafica.Table.Columns.Contains("Nome") AndAlso strNome1 = "" Then strNome1 = drInfoAnagrafica("Nome").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("Cognome") AndAlso strNome2 = "" Then strNome2 = drInfoAnagrafica("Cognome").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("CAP") Then strCap = drInfoAnagrafica("CAP").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("Citta") Then strCitta = drInfoAnagrafica("Citta").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("Prov") Then strProv = drInfoAnagrafica("Prov").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("Stato") Then strStato = drInfoAnagrafica("Stato").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("Telef") Then strTelefono = drInfoAnagrafica("Telef").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("Email") Then strEmail = drInfoAnagrafica("Email").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("Fax") Then strFax = drInfoAnagrafica("Fax").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("Titolo") Then strTitolo = drInfoAnagrafica("Titolo").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("CodEORI") Then strCodeOri = drInfoAnagrafica("CodEORI").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("StbOrIndir") Then strStbOrIndir = drInfoAnagrafica("StbOrIndir").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("StbOrNumCiv") Then strStbOrNumCiv = drInfoAnagrafica("StbOrNumCiv").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("StbOrCAP") Then strStbOrCAP = drInfoAnagrafica("StbOrCAP").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("StbOrCitta") Then strStbOrCitta = drInfoAnagrafica("StbOrCitta").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("StbOrProv") Then strStbOrProv = drInfoAnagrafica("StbOrProv").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("StbOrStato") Then strStbOrStato = drInfoAnagrafica("StbOrStato").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("RfDenom") Then strRfDenom = drInfoAnagrafica("RfDenom").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("RfNome") Then strRfNome = drInfoAnagrafica("RfNome").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("RfCognome") Then strRfCognome = drInfoAnagrafica("RfCognome").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("RfPariva") Then strRfPariva = drInfoAnagrafica("RfPariva").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("RfStato") Then strRfStato = drInfoAnagrafica("RfStato").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("Indir") Then strIndir = drInfoAnagrafica("Indir").ToString.Trim
                If drInfoAnagrafica.Table.Columns.Contains("Coddestin") Then strCodDestinatario = drInfoAnagrafica("Coddestin").ToString.Trim
            End If

            ' The first ANAGRA row is changed in place. A missing table or an empty table throws,
            ' which sends control to the Catch block.
            Dim drClie As DataRow = dsClie.Tables("ANAGRA").Rows(0)

            'Imposta La Ragione Sociale
            If strRagioneSociale = "" Then strRagioneSociale = strNome2 & " " & strNome1
            ' PadRight followed by Substring cuts the value to at most 50 characters without
            ' throwing on short input. For example "ACME" is padded to 50 and trimmed back to
            ' "ACME", while a 60-character name keeps its first 50 characters.
            drClie("an_descr1") = strRagioneSociale.PadRight(50).Substring(0, 50).Trim

            'Imposta Nome
            If strNome1.Trim <> "" Then drClie("an_nome") = strNome1.PadRight(30).Substring(0, 30).Trim

            'Imposta Cognome
            If strNome2.Trim <> "" Then drClie("an_cognome") = strNome2.PadRight(30).Substring(0, 30).Trim

            If strNumCivico <> "" Then strIndir = strIndir.Trim & ", " & strNumCivico
            'Imposta Indirizzo
            If strIndir.Trim <> "" Then drClie("an_indir") = strIndir

            'Imposta Cap
            If strCap.Trim <> "" Then drClie("an_cap") = strCap

            'Imposta Citta
            If strCitta.Trim <> "" Then drClie("an_citta") = strCitta

            'Imposta Provincia
            If strProv.Trim <> "" Then drClie("an_prov") = strProv

            'Imposta Stato
            Dim strStato2car As String = CercaStatoDaIso(strStato)
            If strStato2car.Trim <> "" Then
                ' IdPaese "XI" forces the code "GB.". Because "GB." is not equal to "GB", the
                ' warning below is logged only when the lookup produced "GB" and IdPaese was not
                ' "XI".
                If strPaese.Trim.ToUpper = "XI" Then strStato2car = "GB."
                If strStato2car.Trim.ToUpper = "GB" Then
                    LogWrite(oApp.Tr(Me, 132717693237274006, "Attenzione! Dal momento che l'IdPaese del conto è 'GB', verificare la nuova anagrafica e, se trattasi di un soggetto dell'Irlanda del Nord, correggere eventualmente i valori dello stato ('GB.') e della partita iva estera."), True)
                End If
                drClie("an_stato") = strStato2car
            End If

            'Imposta Telefono
            If strTelefono.Trim <> "" Then drClie("an_telef") = strTelefono

            'Imposta Fax
            If strFax.Trim <> "" Then drClie("an_faxtlx") = strFax

            'Imposta Email
            If strEmail.Trim <> "" Then drClie("an_email") = strEmail.PadRight(100).Substring(0, 100).Trim

            'Imposta Codice EORI
            If strCodeOri.Trim <> "" Then drClie("an_codeori") = strCodeOri

            If strTitolo.Trim <> "" Then drClie("an_titolo") = strTitolo.PadRight(8).Substring(0, 8).Trim

            'Imposta Codice Destinatario
            If strCodDestinatario.Trim <> "" Then drClie("an_coduffpa") = NTSCStr(IIf(NTSCStr(drClie("an_tipo")) = "C" And strCodDestinatario <> "000000" And strCodDestinatario <> "0000000", strCodDestinatario, ""))

            'Imposta Persona fisica/Giuridica 
            If IsNumeric(strCodFisc) Then
                drClie("an_persfg") = "G"
            Else
                If (strNome1 <> "") And (strNome2 <> "") Then
                    drClie("an_persfg") = "F"
                Else
                    If strCodFisc.Trim <> "" And Not IsNumeric(strCodFisc) Then
                        drClie("an_persfg") = "F"
                    Else
                        drClie("an_persfg") = "G"
                    End If
                End If
            End If

            'Imposta Codice Fiscale
            If strCodFisc.Trim <> "" Then drClie("an_codfis") = strCodFisc

            'Imposta Partita iva e Codice Stato estero (2 car) se diversa da Italia
            If strPaese <> "" Then
                If strPaese <> "IT" Then
                    drClie("an_estcodiso") = strPaese
                    drClie("an_estpariva") = strPiva
                    If NTSCStr(drClie("an_codfis")) = "" Then drClie("an_codfis") = strPaese & strPiva
                Else
                    drClie("an_pariva") = strPiva.Trim
                End If
            Else
                If strStato <> "IT" Then
                    drClie("an_estcodiso") = strStato
                    drClie("an_estpariva") = strPiva
                    If NTSCStr(drClie("an_codfis")) = "" Then drClie("an_codfis") = strStato & strPiva
                Else
                    drClie("an_pariva") = strPiva.Trim
                End If
            End If

            'Imposta tipo Soggetto Iva
            If strPaese <> "" Then
                Select Case strPaese
                    Case "OO"
                        drClie("an_tpsogiva") = "D"
                    Case "IT"
                        drClie("an_tpsogiva") = "N"
                    Case "SM"
                        drClie("an_tpsogiva") = "R"
                    Case Else
                        ocldHhBusF.ValCodiceDb(NTSCStr(drClie("an_stato")), strDittaCorrente, "TABSTAT", "S", "", dtStati, "", "", "")
                        If dtStati.Rows.Count > 0 Then
                            If NTSCStr(dtStati.Rows(0)("tb_ue")) = "S" Then
                                drClie("an_tpsogiva") = "I"
                            Else
                                drClie("an_tpsogiva") = "E"
                            End If
                        End If
                End Select
            Else
                Select Case strStato
                    Case "OO"
                        drClie("an_tpsogiva") = "D"
                    Case "IT"
                        drClie("an_tpsogiva") = "N"
                    Case "SM"
                        drClie("an_tpsogiva") = "R"
                    Case Else
                        ocldHhBusF.ValCodiceDb(NTSCStr(drClie("an_stato")), strDittaCorrente, "TABSTAT", "S", "", dtStati, "", "", "")
                        If dtStati.Rows.Count > 0 Then
                            If NTSCStr(dtStati.Rows(0)("tb_ue")) = "S" Then
                                drClie("an_tpsogiva") = "I"
                            Else
                                drClie("an_tpsogiva") = "E"
                            End If
                        End If
                End Select
            End If

            'Destinazione Stabile organizzazione all'estero.
            If strStbOrIndir <> "" Then
                Dim _dr As DataRow()
                Dim _drIns As DataRow

                _dr = dsClie.Tables("DESTDIV").Select("dd_coddest = " & oCleClie.lDestdomf)
                If _dr.Length = 0 Then
                    _drIns = dsClie.Tables("DESTDIV").Rows.Add()
                    _drIns.Item("codditt") = strDittaCorrente
                    _drIns.Item("dd_conto") = dsClie.Tables("ANAGRA").Rows(0).Item("an_conto")
                    _drIns.Item("dd_coddest") = oCleClie.lDestdomf
                    _drIns.Item("dd_nomdest") = oApp.Tr(Me, 131889153789210903, "Stabile organizzazione")
                    If strStbOrNumCiv <> "" Then strStbOrIndir = strStbOrIndir.Trim & ", " & strStbOrNumCiv

                    _drIns.Item("dd_inddest") = strStbOrIndir
                    _drIns.Item("dd_capdest") = strStbOrCAP
                    _drIns.Item("dd_locdest") = strStbOrCitta
                    _drIns.Item("dd_prodest") = strStbOrProv
                    _drIns.Item("dd_stato") = CercaStatoDaIso(strStbOrStato)
                    drClie("an_destdomf") = oCleClie.lDestdomf
                Else
                    _drIns = _dr(0)
                    If strStbOrNumCiv <> "" Then strStbOrIndir = strStbOrIndir.Trim & ", " & strStbOrNumCiv

                    _drIns.Item("dd_inddest") = strStbOrIndir
                    _drIns.Item("dd_capdest") = strStbOrCAP
                    _drIns.Item("dd_locdest") = strStbOrCitta
                    _drIns.Item("dd_prodest") = strStbOrProv
                    _drIns.Item("dd_stato") = CercaStatoDaIso(strStbOrStato)
                End If
                ' Tells oCleClie that DESTDIV has changed, so the destination rows are written
                ' again.
                oCleClie.bRiscriviDestdiv = True
            End If

            'Destinazione Denominazione indirizzo residenza all'sestero.
            If strRfDenom = "" Then strRfDenom = strRfCognome & " " & strRfNome
            strRfDenom = strRfDenom.PadRight(50).Substring(0, 50).Trim
            If strRfDenom.Trim <> "" Then
                Dim _dr As DataRow()
                Dim _drIns As DataRow

                ' This uses the same create-or-update pattern as the block above, keyed by
                ' lDestresan. Here the name and the state are refreshed on both paths.
                _dr = dsClie.Tables("DESTDIV").Select("dd_coddest = " & oCleClie.lDestresan)
                If _dr.Length = 0 Then
                    _drIns = dsClie.Tables("DESTDIV").Rows.Add()
                    _drIns.Item("codditt") = strDittaCorrente
                    _drIns.Item("dd_conto") = dsClie.Tables("ANAGRA").Rows(0).Item("an_conto")
                    _drIns.Item("dd_coddest") = oCleClie.lDestresan
                    _drIns.Item("dd_nomdest") = strRfDenom

                    _drIns.Item("dd_stato") = CercaStatoDaIso(strRfStato)
                    ' For a foreign state, the foreign ISO code and VAT number are stored.
                    ' dd_codfis is filled only when it is empty and state plus VAT number fits
                    ' within KEY_NOTIFY characters. Otherwise the tax code is left empty rather
                    ' than cut short.
                    If strRfStato <> "IT" And strRfStato.Trim <> "" Then
                        _drIns.Item("dd_estcodiso") = strRfStato
                        _drIns.Item("dd_estpariva") = strRfPariva
                        If NTSCStr(_drIns.Item("dd_codfis")) = "" Then
                            If (strRfStato & strRfPariva).Length <= KEY_NOTIFY Then
                                _drIns.Item("dd_codfis") = strRfStato & strRfPariva
                            End If
                        End If
                    Else
                        _drIns.Item("dd_pariva") = strRfPariva
                    End If
                    _drIns = Nothing
                    drClie("an_destresan") = oCleClie.lDestresan
                Else
                    _drIns = _dr(0)
                    _drIns.Item("dd_nomdest") = strRfDenom
                    _drIns.Item("dd_stato") = CercaStatoDaIso(strRfStato)
                    If strRfStato <> "IT" And strRfStato.Trim <> "" Then
                        _drIns.Item("dd_estcodiso") = strRfStato
                        _drIns.Item("dd_estpariva") = strRfPariva
                        If NTSCStr(_drIns.Item("dd_codfis")) = "" AndAlso (strRfStato & strRfPariva).Length <= KEY_NOTIFY Then
                            _drIns.Item("dd_codfis") = strRfStato & strRfPariva
                        End If
                    Else
                        _drIns.Item("dd_pariva") = strRfPariva
                    End If
                    _drIns = Nothing
                End If
                oCleClie.bRiscriviDestdiv = True
            End If

            drClie = Nothing

            ImpostaDatiConto = True

        Catch ex As Exception
            GestErr(ex, Me, "")
        Finally
            ' The Finally block runs on both success and failure and releases the TABSTAT lookup
            ' table.
            dtStati.Clear()
            dtStati.Dispose()
        End Try

    End Function

    ''' <summary>
    ''' Runs only when Test_BusinessFile passes. It builds the save keys of the NSO order from the
    ''' database name and the order identifiers, then removes the data through CancellaDati with the
    ''' "NSO" type. An exception puts its full text into strErrore and ends with the default False.
    ''' A failed step returns False and leaves strErrore as it was.
    ''' </summary>
    Public Overridable Function NSO_Cancella(ByVal codditt As String, ByVal or_id As String, ByVal or_issue_date As Date, ByVal or_buyer_customer_party_endpoint_id As String, ByRef strErrore As String) As Boolean
        Dim _classeDati As Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio = Nothing

        Try

            If Not Test_BusinessFile() Then Return False

            _classeDati = New Lanveren.BusinessObject.Utilities.Utility.ClsBusSalvataggio()

            If Not CLEHHCRAR.NSO_CreazioneChiaviSalvataggio(DirectCast(oApp.Db, CLA__DBAS).Nome,
                                          codditt, or_id, or_issue_date, or_buyer_customer_party_endpoint_id, 0, 0, Nothing,
                                          _classeDati.ListaInfoSalvataggio) Then Return False

            If Not CancellaDati("NSO", _classeDati) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            strErrore = ex.ToString
        End Try

    End Function

    ''' <summary>
    ''' Passes the work to the data layer object created in Init, which can set strErrore itself. An
    ''' exception overwrites strErrore with the exception text and returns False.
    ''' </summary>
    Public Overridable Function PrimaNota_CancellaRegistrazioneVisPart(ByVal codditt As String, ByVal strDatReg As String, ByVal lNumReg As Integer,
                                          ByVal strIntegr As String, ByRef strErrore As String) As Boolean
        Try

            If Not ocldHhBusF.PrimaNota_CancellaRegistrazioneVisPart(codditt, strDatReg, lNumReg, strIntegr, strErrore) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            strErrore = ex.ToString
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Uses ObjAggiornamentoDB, which exists only after Init has prepared it. Errors go to
    ''' GestException and the result is False.
    ''' </summary>
    Public Overridable Function AggiornaParametriFe(ByVal codditt As String) As Boolean
        Try
            Return ObjAggiornamentoDB.AggiornaParametriFe(codditt)

        Catch ex As Exception
            GestException(ex)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Removing the handler before adding it means that registering an equal delegate more than
    ''' once still leaves a single subscription to AssemblyResolve.
    ''' </summary>
    Public Sub New()

        RemoveHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveEventHandler
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveEventHandler

    End Sub


    Private bControlliEffettuati As Boolean = False

    ''' <summary>
    ''' Replacing the default "BD__BASE" name with "BDHHBUSF" before MyBase.Init makes the base
    ''' class build this module's data layer, which the next lines cast to CLDHHBUSF. If the base
    ''' built another type, that cast throws. Because the column additions below throw on duplicate
    ''' names, Init must run only once per instance.
    ''' </summary>
    Public Overrides Function Init(ByRef App As CLE__APP, ByRef oScriptEngine As INT__SCRIPT, ByRef oCleLbmenu As Object, ByVal strTabella As String, ByVal bRemoting As Boolean, ByVal strRemoteServer As String, ByVal strRemotePort As String) As Boolean
        If strNomeDal = "BD__BASE" Then strNomeDal = "BDHHBUSF"

        Init = MyBase.Init(App, oScriptEngine, oCleLbmenu, strTabella, bRemoting, strRemoteServer, strRemotePort)

        ' The cast must come after MyBase.Init, because ocldBase is produced during that call.
        ocldHhBusF = CType(ocldBase, CLDHHBUSF)
        ocldHhBusF.Init(oApp)

        IstanziaObjUtilityIntegrazione()
        IstanziaObjUtilityAggiornamentoDb()

        LeggiChiaviRegistroBusiness()

        SettaCompatibilitaProgettiFramework2()

        hhdttFormule.Columns.Add("Report", GetType(String))
        hhdttFormule.Columns.Add("REP", GetType(String))
        hhdttFormule.Columns.Add("Formula", GetType(String))
        hhdttFormule.Columns.Add("FormulaNome", GetType(String))
        hhdttFormule.Columns.Add("Valore", GetType(String))

        hhdttFormule.AcceptChanges()

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when the file exists and is read without error. In every other case
    ''' lBusVer stays 0 and the result is False. The folder comes from the registry key BusAggDir
    ''' under the profile's Busagg section, and the file name depends on FRIENDLY.
    ''' </summary>
    Public Overridable Function GetBusVer(ByRef lBusVer As Integer) As Boolean
        Dim strPath As String = ""
        Dim strChiave As String = ""

        Try

            lBusVer = 0

            Try
                strPath = NTSCStr(GetSettingReg("Business", oApp.Profilo & "\" & "Busagg", "BusAggDir", "")).Trim
                If FRIENDLY Then
                    strPath = Path.Combine(strPath, "friendlyaggserver.txt")
                Else
                    strPath = Path.Combine(strPath, "busaggserver.txt")
                End If
                If File.Exists(strPath) Then
                    Using s As StreamReader = New StreamReader(strPath)
                    Dim stringhe As String()
                    Dim chiave As String
                    ' Each line is split at "=", and only the key is upper-cased. A line "fram =
                    ' 25" therefore gives the value "25" and lBusVer 25. When FRAM appears more
                    ' than once, the last occurrence wins.
                    While Not s.EndOfStream
                        stringhe = s.ReadLine().Split("="c)
                        If stringhe.Length <> 0 Then
                            chiave = stringhe(0).ToUpper
                            Select Case chiave
                                Case "FRAM"
                                    strChiave = NTSCStr(stringhe(1).Trim)
                                Case "DESC"
                                    NTSCStr(stringhe(1).Trim)
                            End Select
                        End If
                    End While
                    s.Close()
                    End Using
                    lBusVer = NTSCInt(strChiave)
                    Return True
                End If
            Catch ex As Exception
                ' Nessun messaggio, in quanto potrebbero non esserci info sul buisness aggiuntivo.
            End Try
        Catch ex As Exception
            ' Nessun messaggio, in quanto potrebbero non esserci info sul buisness aggiuntivo.
        End Try

        Return False

    End Function

    ''' <summary>
    ''' Sets the shared field bBatchExt, so the batch setting applies to every instance in the
    ''' process. The result is always True.
    ''' </summary>
    Public Shared Function IsAppBatch(bBatch As Boolean) As Boolean
        bBatchExt = bBatch
        Return True
    End Function

End Class

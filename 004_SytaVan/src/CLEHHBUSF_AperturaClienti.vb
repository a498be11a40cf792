Option Strict Off
Option Explicit On

Imports SytaVan.CLN__STD
Imports System.Data.SqlClient

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ''' <summary>
    ''' Funzione di Apertura CleClie
    ''' </summary>
    ''' <param name="oCleClie"></param>
    ''' <param name="dsClie"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function ApriClie(ByRef oCleClie As CLE__CLIE, ByRef dsClie As DataSet) As Boolean
        ' bGestAnaExt is used only as the second argument of LeggiDatiDitta further down, so its
        ' option must be read before that call.
        Dim bGestAnaExt As Boolean = False
        ' dtTabcom is filled only on the multi-key licence path below, but Finally clears and
        ' disposes it on every exit, early Returns included.
        Dim dtTabcom As New DataTable
        Try
            ' Per la propertyTestSalvaCfPiva del clde__if
            oCleClie.strTestSalvaCfPiva = ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "TestSalvaCfPiva", "N", " ", "N").ToString

            ' Proprietà del clde__if
            oCleClie.bNonProporreSiglaRic = CBool(ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "NonProporreSiglaRic", "0", " ", "0"))

            ' Proprietà del clde__if
            oCleClie.strGeneraIdPswClienti = ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "GeneraIdPswClienti", "0", " ", "0").ToString
            ' Each option is converted with CBool, CInt or CStr, so a stored value that does not
            ' convert throws into the Catch; once GestErr returns, the function ends with its
            ' default value False.
            oCleClie.strAnagenDtIniz = CStr(ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "AnagenDtIniz", "0", " ", "0"))

            bGestAnaExt = CBool(ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "GestAnaExt", "0", " ", "0"))

            ' Unlike the neighbouring options, this one is read under "OPZIONI" as the first key
            ' rather than "BS--CLIE".
            oCleClie.bGesttabcont = CBool(ocldHhBusF.GetSettingBus("OPZIONI", ".", ".", "GestTabcont", "0", " ", "0"))
            ' The three blocking options come from the BSCGDCST section; the first two default to
            ' a blank and the third to "N".
            oCleClie.strBloccaavvertifido = ocldHhBusF.GetSettingBus("BSCGDCST", "OPZIONI", ".", "Bl_cliente_sup_fido", " ", " ", " ")
            oCleClie.strBloccainsolu = ocldHhBusF.GetSettingBus("BSCGDCST", "OPZIONI", ".", "Bl_cliente_per_insol", " ", " ", " ")
            oCleClie.strBloccaRDScadute = ocldHhBusF.GetSettingBus("BSCGDCST", "OPZIONI", ".", "Bl_cliente_RD_scadute", "N", " ", "N")
            oCleClie.bRiapriSuSalva = CBool(ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "RiapriSuSalva", "0", " ", "0"))

            oCleClie.nCodpagaInAddNew = CInt(ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "Pagamento_Nuovo_Cliente", "0", " ", "0"))

            oCleClie.nListinoInAddNew = CInt(ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "Listino_Nuovo_Cliente", "1", " ", "1"))
            oCleClie.strDefaultUserCrm = ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "UtentePredefinitoCrm", "Admin", " ", "Admin")

            ' A stored listino of 0 becomes 1, so a setting of "0" gives CInt 0 and then 1;
            ' negative values are left as they are.
            If oCleClie.nListinoInAddNew = 0 Then
                oCleClie.nListinoInAddNew = 1
            End If

            oCleClie.strPasswbl = ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "Passwbl", "nts", " ", "nts")
            Dim bNoTestNewAnaext As Boolean = CBool(ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "NoTestNewAnaext", "0", " ", "0"))
            ' Val parses only a leading number, so "2" gives True while "" or "abc" give 0 and
            ' False; unlike CBool, non-numeric text does not throw here.
            oCleClie.bGestAlert = (Val(ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "Abilita_Alert", "0", " ", "0")) <> 0)

            oCleClie.strVoceFinClie = ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "VoceFinanziariaCliente", "", ".", "")
            oCleClie.strVoceFinForn = ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "VoceFinanziariaForn", "", ".", "")
            oCleClie.strAnagenDtIniz = ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "AnagenDtIniz", "0", " ", "0")
            oCleClie.bCreaAnagenSenzaChiedere = CBool(ocldHhBusF.GetSettingBus("BS--CLIE", "OPZIONI", ".", "CreaAnagenSenzaChiedere", "0", " ", "0"))

            ' Apri runs after all options are loaded and before CheckInitGlobali; if either fails,
            ' the function returns False before any module flag is computed.
            If Not oCleClie.Apri(strDittaCorrente, False, -1, "", dsClie) Then
                Return False
            End If

            If Not oCleClie.CheckInitGlobali() Then
                Return False
            End If

            oCleClie.strDittaCorrente = strDittaCorrente
            ' Verifico le Gestione Moduli OLD
            oCleClie.bModuloAS = False
            ' Both module flags are reset and then recomputed as bit tests on the current
            ' company's masks: AS needs bit 4096 in ModuliDittaDitt; CRM needs the KEY_CREATE_LINK
            ' bits in the extended mask or bit 8 in the sup mask.
            oCleClie.bModuloCRM = False
            oCleClie.bModuloAS = (ModuliDittaDitt(strDittaCorrente) And 4096) <> 0
            oCleClie.bModuloCRM = (ModuliExtDittaDitt(strDittaCorrente) And KEY_CREATE_LINK) <> 0 OrElse (ModuliSupDittaDitt(strDittaCorrente) And 8) <> 0

            If oCleClie.bModuloCRM Then
                ' The array goes to IsCrmUser through reflection, and MethodInfo.Invoke writes
                ' ByRef parameters back into it, which is why items 1 to 5 are copied back after
                ' the call.
                Dim param() As Object = {strDittaCorrente, oCleClie.bAmm, oCleClie.strAccvis, oCleClie.strAccmod, oCleClie.strRegvis, oCleClie.strRegmod}

                ' GetMethod looks IsCrmUser up by name; if no such method exists it yields
                ' Nothing, and the Invoke then throws into the Catch.
                oCleClie.bIsCRMUser = CBool(oApp.oMenu.GetType().GetMethod("IsCrmUser").Invoke(oApp.oMenu, param))
                oCleClie.bAmm = CBool(param(1))
                oCleClie.strAccvis = (param(2)).ToString
                oCleClie.strAccmod = (param(3)).ToString
                oCleClie.strRegvis = (param(4)).ToString
                oCleClie.strRegmod = (param(5)).ToString

                If oCleClie.bIsCRMUser Then
                    oCleClie.lCodorgaOperat = ocldHhBusF.RitornaCodorgaDaOpnome(strDittaCorrente, oCleClie.nCodcageoperat, oApp.User.Nome)
                    ' Se l'operatore non appartiene a nessuna organizzazione non si può creare il conto
                    If oCleClie.lCodorgaOperat = 0 Then
                        ' A CRM operator with no organisation is logged and the function returns
                        ' True, so the caller carries on with the import, while the anagen,
                        ' company and CA-DC steps below are skipped.
                        LogWrite(oApp.Tr(Me, 127791222142500000, "L'operatore '|" & oApp.User.Nome & "|' (CRM) non è associato " & _
                                         "all'organizzazione della ditta corrente '|" & strDittaCorrente & "|'." & vbCrLf & _
                                         "Impossibile creare il nuovo conto: si procede ugualmente all'importazione del file."), True)
                        ApriClie = True
                        Exit Function
                    End If
                End If
            Else
                If oCleClie.bModuloAS Then
                    ' Without CRM, the operator's organisation is still looked up when the AS
                    ' module is active.
                    oCleClie.lCodorgaOperat = ocldHhBusF.RitornaCodorgaDaOpnome(strDittaCorrente, oCleClie.nCodcageoperat, oApp.User.Nome)
                End If
            End If

            ' controllo se l'anagen è gestito
            If oApp.ActKey.MultiKey <> "S" Then
                ' strada "corta" con chiavi singole
                If (oApp.ActKey.ModuliExtAzienda And KEY_WOW64_32KEY) <> 0 Then
                    ' With single keys, anagen is enabled by the KEY_WOW64_32KEY bits in the
                    ' company's extended modules.
                    oCleClie.bAnagen = True
                Else
                    oCleClie.bAnagen = False
                End If
            Else
                ' strada "lunga" con chiavi multiple
                Call ocldHhBusF.ValCodiceDb("1", "", "TABINSG", "N", "", dtTabcom, "", "", "")
                If dtTabcom.Rows.Count > 0 AndAlso NTSCStr(dtTabcom.Rows(0).Item("tb_mod3_10")) = "S" Then
                    oCleClie.bAnagen = True
                Else
                    oCleClie.bAnagen = False
                End If
            End If

            ' Apro DITE
            If Not oCleClie.LeggiDatiDitta(strDittaCorrente, bGestAnaExt) Then
                ' A failed company read still returns True, so the caller continues and the CA-DC
                ' table check is skipped.
                Return True
            End If

            Dim dtTabpeca As New DataTable
            ' TAB. PERSONALIZZ. CA-DC
            If (ModuliSupDittaDitt(strDittaCorrente) And 128) <> 0 Then
                ' The CA-DC table is read only when bit 128 of the sup module mask is set;
                ' otherwise bCampiCAEAttivi is not touched.
                Call ocldHhBusF.ValCodiceDb("1", strDittaCorrente, "TABPECA", "N", "", dtTabpeca, "", "", "")
                If dtTabpeca.Rows.Count = 0 Then
                    ' An empty TABPECA is logged and ends with True, in the same way as the CRM
                    ' case above.
                    LogWrite(oApp.Tr(Me, 129319677734956014, "Tabella delle Personalizzazioni CA-DC (Globale) non configurata." & vbCrLf & _
                                                "Imposibile creare il nuovo conto: si procede ugualmente all'importazione del file."), True)
                    ' Uscita acritica; si procede ugualmente all'importazione del file
                    ApriClie = True
                    Exit Function
                End If
                ' The CAE fields are active only when tb_richcli of the first TABPECA row is "S".
                oCleClie.bCampiCAEAttivi = IIf(NTSCStr(dtTabpeca.Rows(0).Item("tb_richcli")) = "S", True, False)
            End If

            Return True
        Catch Err As Exception
            GestErr(Err, Me, "")
        Finally
            dtTabcom.Clear()
            dtTabcom.Dispose()

        End Try
    End Function

    ''' <summary>
    ''' Ritorna true se esiste un'anagrafica con partiva o codice fiscale inviato.
    ''' Imposta contoBus del contobusiness 
    ''' </summary>
    ''' <param name="partIva"></param>
    ''' <param name="codFiscale"></param>
    ''' <param name="contoBus"></param>
    ''' <param name="tipo"></param>
    ''' <param name="checkAttivo"></param>
    ''' <param name="bContoEsistente"></param>
    ''' <param name="strMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overridable Function ControllaClieForn(ByVal partIva As String, ByVal codFiscale As String, ByRef contoBus As Integer, ByVal tipo As String, ByVal checkAttivo As Boolean, ByRef bContoEsistente As Boolean, ByRef strMsg As String) As Boolean
        ' True means the search ran without an exception; whether a match was found is reported
        ' through bContoEsistente and contoBus, and an exception returns False with its text in
        ' strMsg.
        Dim codice As String = ""
        strMsg = ""
        ' contoBus is not reset here, so the codice fiscale fallback below runs only if the caller
        ' passes in 0 and no earlier lookup set it.
        bContoEsistente = False
        Try
            ' Conto esistente su PartIva
            If partIva.Trim <> "" And partIva.Length > 2 Then
                ' An "IT" prefix, in any letter case, is stripped before the search:
                ' "IT01234567890" is searched as "01234567890".
                If partIva.Substring(0, 2).ToUpper = "IT" Then
                    ' verifica partita iva con prefisso
                    codice = partIva.Substring(2, partIva.Length - 2)
                    If ocldHhBusF.GetClienteFornitoreByPartitaIva(strDittaCorrente, codice, tipo, checkAttivo, contoBus, strMsg) Then
                        ' A lookup counts as a match only when it returns True and also sets
                        ' contoBus above 0.
                        If contoBus > 0 Then
                            bContoEsistente = True
                            Return True
                        End If
                    End If
                Else
                    ' verifica partita iva senza prefisso
                    codice = partIva
                    ' Without the IT prefix, the value is first searched as a partita IVA exactly
                    ' as given.
                    If ocldHhBusF.GetClienteFornitoreByPartitaIva(strDittaCorrente, codice, tipo, checkAttivo, contoBus, strMsg) Then
                        If contoBus > 0 Then
                            bContoEsistente = True
                            Return True
                        End If
                    End If

                    ' If that finds nothing, the same value minus its first two characters is
                    ' tried as a codice fiscale: "DE123456789" becomes "123456789".
                    codice = partIva.Substring(2, partIva.Length - 2)
                    If ocldHhBusF.GetClienteFornitoreByCodFiscale(strDittaCorrente, codice, tipo, checkAttivo, contoBus, strMsg) Then
                        If contoBus > 0 Then
                            bContoEsistente = True
                            Return True
                        End If
                    End If
                End If
            End If

            ' Conto esistente su codice fiscale
            If contoBus = 0 And codFiscale.Trim <> "" Then
                If ocldHhBusF.GetClienteFornitoreByCodFiscale(strDittaCorrente, codFiscale, tipo, checkAttivo, contoBus, strMsg) Then
                    If contoBus > 0 Then
                        bContoEsistente = True
                        Return True
                    End If
                End If
            End If

            ' No match still returns True, with bContoEsistente False and strMsg holding whatever
            ' the lookups wrote.
            Return True
        Catch ex As Exception
            strMsg = ex.ToString
        End Try
    End Function

    ''' <summary>
    ''' Returns tb_codstat of the TABSTAT row found for an ISO code, or "" when the read fails or no
    ''' row matches.
    ''' </summary>
    Public Overridable Function CercaStatoDaIso(ByVal strSiglaISO As String) As String
        Dim cercaStato As New DataSet

        Try

            ' "IT", in any letter case, is matched on the description 'ITALIA' instead of the ISO
            ' column.
            If strSiglaISO.ToUpper = "IT" Then
                If Not ocldHhBusF.LeggiTabellaSemplice(strDittaCorrente, "TABSTAT", cercaStato, False, "tb_desstat = 'ITALIA'") Then
                    Return ""
                End If
            Else
                ' Other codes are matched on tb_siglaiso, quoted through CStrSQL and sorted by
                ' tb_isstato descending, so the row with the highest tb_isstato is the one
                ' returned.
                If Not ocldHhBusF.LeggiTabellaSemplice(strDittaCorrente, "TABSTAT", cercaStato, False, "tb_siglaiso = " + CStrSQL(strSiglaISO), "tb_isstato desc") Then
                    Return ""
                End If
            End If

            If cercaStato.Tables("TABSTAT").Rows.Count = 0 Then
                Return ""
            End If

            Return NTSCStr(cercaStato.Tables("TABSTAT").Rows(0).Item("tb_codstat"))

        Catch Err As Exception
            ' After GestErr the function ends without a Return, so the caller gets Nothing rather
            ' than "".
            GestErr(Err, Me, "")
        End Try
    End Function

End Class

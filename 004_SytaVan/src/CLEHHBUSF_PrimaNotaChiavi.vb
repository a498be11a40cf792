' Builds key/value descriptors that link journal entries (prima nota), warehouse documents and
' attachments of incoming electronic invoices, so they can be saved or filed. It also lets the
' user pick an incoming e-invoice and copy its data into a journal entry. Data is read through
' ocldHhBusF and combined with the current CLECGPRIN entity and the database name; CLEHHCRAR then
' turns it into lists of ClsInfoSalvataggio entries, each a table name plus a field-to-value
' dictionary. Most methods first pass Test_BusinessFile or the indexed gate on Me and return False
' if that fails. A caught exception goes to GestException, and the Boolean function then falls
' through to its default False.
Imports SytaVan.CLN__STD
Imports SytaVan.CLC__STR
Imports SytaVan.BTN__DLL
Imports System.Linq
Imports SytaVan.CLE__APRI
Imports System.Collections.Generic
Imports System.Data
Imports BusinessFile.Framework.EQMenu
Imports LanveRen.BusinessFile.GestoreBF
Imports LanveRen.BusinessFile.UtilityOutlook
Imports LanveRen.BusinessFile.Framework
Imports Microsoft.VisualBasic.CompilerServices
Imports SytaVan.CLE__CLDP
Imports LanveRen.BusinessObject.Utilities.Utility
Imports Lanveren.BusinessFile.Utility
Imports DevExpress.XtraEditors.DXMessageBox
Imports SytaVan.CLE__BASN

Partial Public Class CLEHHBUSF
    Inherits CLE__BASN

    ''' <summary>
    ''' Replaces the caller's list with exactly two entries. The main one (bPrincipale True) keys
    ''' the attachment table by company, attachment id, invoice name and SDI id. The second keys the
    ''' warehouse document by database name, company, type, year, series and number. Numeric fields
    ''' pass through NTSCInt and are then stored as strings, because the dictionary is Of String,
    ''' String.
    ''' </summary>
    Public Overridable Function DocMag_CreaArrayValoriChiavi_PerAssociazioneTardiva_FattElettrPassAllegati(ByRef listaInformazioniSalvataggio As List(Of ClsInfoSalvataggio), _
                                                                                               ByVal codditt As String, _
                                                                                               ByVal nomeFattElettrPass As String, ByVal idSdi As String, _
                                                                                               ByVal tipork As String, ByVal anno As String, ByVal serie As String, ByVal numDoc As String, ByVal lIdAllegati As Integer) As Boolean
        Dim oInfoSalvataggio As ClsInfoSalvataggio = Nothing

        Try
            If Not Test_BusinessFile() Then Return False

            listaInformazioniSalvataggio = New List(Of ClsInfoSalvataggio)

            'Allegato fatt el passiva
            oInfoSalvataggio = New ClsInfoSalvataggio
            ' Only the attachment entry is flagged as main; the warehouse document entry is
            ' secondary.
            oInfoSalvataggio.bPrincipale = True
            oInfoSalvataggio.TabellaGestionale = "LANBERIA_FE_Allegati"
            oInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            oInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            oInfoSalvataggio.ListCampiValore.Add("ID_Allegati", NTSCInt(lIdAllegati))
            oInfoSalvataggio.ListCampiValore.Add("ie_nome_fattura", NTSCStr(nomeFattElettrPass))
            oInfoSalvataggio.ListCampiValore.Add("ie_id_sdi", idSdi)
            listaInformazioniSalvataggio.Add(oInfoSalvataggio)

            'Documento di magazzino
            oInfoSalvataggio = New ClsInfoSalvataggio
            oInfoSalvataggio.bPrincipale = False
            oInfoSalvataggio.TabellaGestionale = "testmag"
            oInfoSalvataggio.ListCampiValore = New Dictionary(Of String, String)
            ' AziendaBusiness takes the current database name rather than a caller argument, so
            ' the key always points at the open database.
            oInfoSalvataggio.ListCampiValore.Add("AziendaBusiness", oApp.Db.Nome)
            oInfoSalvataggio.ListCampiValore.Add("codditt", codditt)
            oInfoSalvataggio.ListCampiValore.Add("tm_tipork", NTSCStr(tipork))
            oInfoSalvataggio.ListCampiValore.Add("tm_anno", NTSCInt(anno))
            oInfoSalvataggio.ListCampiValore.Add("tm_serie", NTSCStr(serie))
            oInfoSalvataggio.ListCampiValore.Add("tm_numdoc", NTSCInt(numDoc))
            listaInformazioniSalvataggio.Add(oInfoSalvataggio)

            Return True

        Catch ex As Exception
            GestException(ex) : Return False
        End Try
    End Function

    ''' <summary>
    ''' Allows business-file events only on a journal entry that already exists. On an exception it
    ''' falls through and returns False.
    ''' </summary>
    Public Overridable Function PrimaNota_TestEventiBusinessFilePossibili() As Boolean
        Try
            ' The indexed gate, keyed by this method's name, must succeed before the entity is
            ' inspected.
            If Not Me("PrimaNota_TestEventiBusinessFilePossibili") Then Return False

            ' A new, unsaved registration has nothing to link to yet, so the user is told to save
            ' first and the result is False.
            If DirectCast(Entity, CLECGPRIN).bNew Then
                GestMessaggi("", False, "Prima di effettuare l'operazione occorre salvare la registrazione corrente") : Return False
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Passes straight through to the data layer with no exception handling; the three ByRef
    ''' outputs are filled there.
    ''' </summary>
    Public Overridable Function GetParamFE(ByVal strDitta As String, ByVal intAnno As Int32, ByVal strCodice As String, ByRef strValore As String, ByRef strDescrizione As String, ByRef strGruppo As String) As Boolean
        Return ocldHhBusF.GetParamFE(strDitta, intAnno, strCodice, strValore, strDescrizione, strGruppo)
    End Function

    ''' <summary>
    ''' Returns the data layer's value. After an exception it returns Nothing, the default for
    ''' String.
    ''' </summary>
    Public Overridable Function GetCodiceArticoloFornitore(ByVal codditt As String, ByVal _codar As String, ByVal _contoFornitore As Integer) As String
        Try
            Return ocldHhBusF.GetCodiceArticoloFornitore(codditt, _codar, _contoFornitore)
        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds the keys for one registration identified by company, date and number.
    ''' bPerVisualizzazione limits what is included to the display settings read for "BSCGPRIN".
    ''' Outside display mode the warehouse flag and the leads flag stay False, but the
    ''' registration's own leads are still loaded and passed on.
    ''' </summary>
    Public Overridable Function PrimaNota_CreaArrayValoriChiavi(ByVal bPerVisualizzazione As Boolean, ByVal codditt As String, ByVal datReg As Date, ByVal numReg As Integer,
                                                    ByRef informazioniSalvataggio As ClsBusSalvataggio) As Boolean
        Dim datDocMag As DataTable = Nothing
        Dim dtPrimaNota As DataTable = Nothing

        Dim bVisDocMag As Boolean = False
        Dim bNonUsato As Boolean = False
        Dim bVisLeads As Boolean = False
        Dim bVisLeadsPN As Boolean = False
        Dim bVisLeadsCF As Boolean = False

        Dim listLeads As List(Of Integer) = Nothing
        Dim listLeadsCF As List(Of Integer) = Nothing

        Try
            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New ClsBusSalvataggio

            ' datDocMag holds the customer/supplier rows; later code reads an_conto from them to
            ' collect leads. dtPrimaNota holds the warehouse document rows.
            datDocMag = ocldHhBusF.PrimaNota_GetClientiFornitori(codditt, datReg, numReg)
            dtPrimaNota = ocldHhBusF.PrimaNota_GetDocumentoDiMagazzino(codditt, datReg, numReg)

            If bPerVisualizzazione Then
                ' bNonUsato takes every display flag this method ignores. Only the
                ' warehouse-document flag and the two lead flags (PN and CF) are kept.
                If Not VisualizzazioneForzataDocAltriElementi("BSCGPRIN", bVisDocMag, bNonUsato, bNonUsato, bVisLeadsPN, bVisLeadsCF, bNonUsato) Then Return False
                ' Leads are shown if either source, the registration or its customers/suppliers,
                ' is enabled.
                bVisLeads = bVisLeadsPN Or bVisLeadsCF
            End If

            ' Customer/supplier leads take precedence. When CF display is on, leads are gathered
            ' per account and PN leads are not loaded, even if they are also enabled.
            If bPerVisualizzazione And bVisLeadsCF Then
                listLeads = New List(Of Integer)

                ' Each row's account adds its leads to the combined list, so an account appearing
                ' on several rows contributes its leads several times. Any failed lookup aborts
                ' the whole build.
                For Each riga As DataRow In datDocMag.Rows
                    If Not ocldHhBusF.ClientiFornitori_GetAllLeads(codditt, NTSCInt(riga.Item("an_conto")), listLeadsCF) Then Return False
                    listLeads.AddRange(listLeadsCF)
                Next
            Else
                ' Outside display mode the registration's leads are always loaded. In display mode
                ' they are loaded only when PN is on and CF is off. In any other case listLeads
                ' stays Nothing.
                If Not bPerVisualizzazione Or (bPerVisualizzazione And bVisLeadsPN) Then
                    If Not ocldHhBusF.PrimaNota_GetLeads(codditt, datReg, numReg, listLeads) Then Return False
                End If
            End If

            If Not CLEHHCRAR.PrimaNota_CreazioneChiaviSalvataggio(oApp.Db.Nome, codditt, numReg, datReg, bVisDocMag, bVisLeads, datDocMag, listLeads, dtPrimaNota,
                                                        informazioniSalvataggio.ListaInfoSalvataggio) Then Return False

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Uses the current entity's company, registration date and number, then delegates to the
    ''' explicit overload. That overload allocates its own result objects, so the ones created here
    ''' are replaced.
    ''' </summary>
    Public Overridable Function PrimaNota_CreaArrayValoriChiaviFascicolazione(ByRef informazioniSalvataggio As ClsBusSalvataggio, ByRef informazioniSalvataggioPerRicerca As ClsBusSalvataggio) As Boolean
        Dim datiPrimaNota As CLECGPRIN = Nothing

        Try
            If Not Me("PrimaNota_CreaArrayValoriChiaviFascicolazione") Then Return False

            informazioniSalvataggio = New ClsBusSalvataggio
            informazioniSalvataggioPerRicerca = New ClsBusSalvataggio

            datiPrimaNota = DirectCast(Entity, CLECGPRIN)

            Return PrimaNota_CreaArrayValoriChiaviFascicolazione(CLN__STD.NTSCStr(datiPrimaNota.strDittaCorrente), CLN__STD.NTSCDate(datiPrimaNota.strDatreg), CLN__STD.NTSCInt(datiPrimaNota.lNumeroReg), _
                                                                 informazioniSalvataggio, informazioniSalvataggioPerRicerca)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Builds two key lists, one for filing and one for searching, from the warehouse document rows
    ''' and from any incoming e-invoice linked to the registration.
    ''' </summary>
    Public Overridable Function PrimaNota_CreaArrayValoriChiaviFascicolazione(ByRef strDittaCorrente As String, ByRef strDatreg As String, ByRef lNumeroReg As Integer, _
                                                                  ByRef informazioniSalvataggio As ClsBusSalvataggio, ByRef informazioniSalvataggioPerRicerca As ClsBusSalvataggio) As Boolean
        Dim dtProtocollo As DataTable = Nothing

        Dim bLegataConFattElettrPassiva As Boolean = False
        Dim idSdi As String = ""
        Dim nomeFattura As String = ""

        Try
            If Not Test_BusinessFile() Then Return False

            informazioniSalvataggio = New ClsBusSalvataggio
            informazioniSalvataggioPerRicerca = New ClsBusSalvataggio

            ' Arguments are normalised with the NTSC conversions before querying, because they
            ' arrive as loosely typed ByRef values.
            dtProtocollo = ocldHhBusF.PrimaNota_GetDocumentoDiMagazzino(CLN__STD.NTSCStr(strDittaCorrente), CLN__STD.NTSCDate(strDatreg), CLN__STD.NTSCInt(lNumeroReg))

            'CONTROLLO FATTURA LEGATA A PN
            If Not ocldHhBusF.PrimaNota_IsLegataConFattElettrPassiva(CLN__STD.NTSCStr(strDittaCorrente), CLN__STD.NTSCDate(strDatreg), CLN__STD.NTSCInt(lNumeroReg), bLegataConFattElettrPassiva, idSdi, nomeFattura) Then Return False

            Return CLEHHCRAR.PrimaNota_CreazioneChiaviFascicolazione(oApp.Db.Nome, CLN__STD.NTSCStr(strDittaCorrente), CLN__STD.NTSCInt(lNumeroReg), CLN__STD.NTSCDate(strDatreg), dtProtocollo, idSdi, nomeFattura, _
                                                           informazioniSalvataggio.ListaInfoSalvataggio, informazioniSalvataggioPerRicerca.ListaInfoSalvataggio)

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Reads the registration's general information and lets CLEHHCRAR extract the register number
    ''' and series from it. Any error text it returns is shown to the user before False is returned.
    ''' </summary>
    Public Overridable Function PrimaNota_CercaInfoRegistro(ByVal codditt As String, ByVal datRegistrazione As Date, ByVal numRegistrazione As Integer, _
                                                ByRef numRegistro As String, ByRef serieRegistro As String) As Boolean
        Dim strErrore As String = ""

        Try
            If Not CLEHHCRAR.PrimaNota_CercaInfoRegistro(ocldHhBusF.PrimaNota_InfoPrimaNota(codditt, datRegistrazione, numRegistrazione), numRegistro, serieRegistro, strErrore) Then GestMessaggi("", False, strErrore) : Return False

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Passes a literal as the ByRef numDocXML argument. VB copies the literal into a temporary, so
    ''' the XML document number is discarded for callers of this overload.
    ''' </summary>
    Public Overridable Function PrimaNota_ZoomFattElettrPass(ByVal datReg As Date, ByVal numReg As Integer, ByVal codCausale As Integer, ByRef nomeFattura As String, ByRef idSdi As String, _
                                                 ByRef conto As Integer, ByRef numDoc As Integer, ByRef serieDoc As String, ByRef dataDoc As Date, _
                                                 ByRef numPar As Integer, ByRef seriePar As String, ByRef annoPar As Integer, ByRef totale As Decimal, _
                                                 ByRef strErrore As String) As Boolean
        Return PrimaNota_ZoomFattElettrPass(datReg, numReg, codCausale, nomeFattura, idSdi, conto, numDoc, serieDoc, dataDoc, numPar, seriePar, annoPar, totale, "", strErrore)
    End Function

    ''' <summary>
    ''' Opens the incoming e-invoice selection form filtered for journal entries and copies the
    ''' chosen invoice's fields into the ByRef outputs. It then checks the selected causale against
    ''' the invoice's N6 exemption. It needs a calling form, because the child form is opened
    ''' through its menu.
    ''' </summary>
    Public Overridable Function PrimaNota_ZoomFattElettrPass(ByVal datReg As Date, ByVal numReg As Integer, ByVal codCausale As Integer, ByRef nomeFattura As String, ByRef idSdi As String, _
                                                 ByRef conto As Integer, ByRef numDoc As Integer, ByRef serieDoc As String, ByRef dataDoc As Date, _
                                                 ByRef numPar As Integer, ByRef seriePar As String, ByRef annoPar As Integer, ByRef totale As Decimal, _
                                                 ByRef numDocXML As String, ByRef strErrore As String) As Boolean
        Dim oParFun As New CLE__CLDP
        Dim oRiga As DataRow = Nothing
        Dim esenzioneN6 As Boolean
        Dim strMsg As String = ""

        Try
            If Not Test_BusinessFile() Then Return False
            If FormChiamante Is Nothing Then Return False

            Dim cpnPrimaNota As CLECGPRIN = CType(Entity, CLECGPRIN)

            'Costruzione filtro
            oParFun.strParam = enumFattElettrPassZoomFrom.FROM_PN.ToString
            ' The filter carries the origin tag, the causale in dPar1 and the current account in
            ' ctlPar2. The account is overwritten below with the invoice's own account.
            oParFun.dPar1 = codCausale
            oParFun.ctlPar2 = conto

            With FormChiamante.oMenu
                ' The child form runs modally. On return it reports through bPar1 whether a row
                ' was chosen and places that DataRow in ctlPar1.
                .RunChild("SytaVan", "FRMQQFAEP", "", strDittaCorrente, "", "BNQQFAEP", oParFun, "", True, True)
            End With

            If oParFun.bPar1 = False Then Return False
            oRiga = oParFun.ctlPar1

            nomeFattura = NTSCStr(oRiga.Item("ie_nome_fattura"))
            idSdi = NTSCStr(oRiga.Item("ie_id_sdi"))

            conto = NTSCInt(oRiga.Item("ie_contoBus"))
            numDoc = NTSCInt(oRiga.Item("ie_numDocBus"))

            numDocXML = NTSCStr(oRiga.Item("ie_numDoc"))
            serieDoc = NTSCStr(oRiga.Item("ie_serieBus"))
            dataDoc = NTSCDate(oRiga.Item("ie_dataDoc"))

            totale = NTSCDec(oRiga.Item("ie_totale"))

            esenzioneN6 = False
            ' An empty exemption value leaves the flag False; any other value goes through
            ' Convert.ToBoolean.
            If Not NTSCStr(oRiga.Item("ie_esenzioneN6")) = "" Then esenzioneN6 = Convert.ToBoolean(oRiga.Item("ie_esenzioneN6"))

            ' For type "N" the reference comes from the ie_*ParBus fields and the year from
            ' ie_dataPar. For any other type, the document's own series, number and date year are
            ' reused as the reference. Example: type "F" with document 15 gives numPar 15.
            If NTSCStr(oRiga.Item("ie_tipoDocBus")).ToUpper() = "N" Then
                seriePar = NTSCStr(oRiga.Item("ie_serieParBus"))
                numPar = NTSCInt(oRiga.Item("ie_numParBus"))
                annoPar = NTSCDate(oRiga.Item("ie_dataPar")).Year
            Else
                seriePar = NTSCStr(oRiga.Item("ie_serieBus"))
                numPar = NTSCStr(oRiga.Item("ie_numDocBus"))
                annoPar = NTSCDate(oRiga.Item("ie_dataDoc")).Year.ToString
            End If

            ' A blank or whitespace-only series is normalised to a single space, so callers never
            ' receive a trimmed-empty series.
            If serieDoc.Trim = "" Then
                serieDoc = " "
            End If
            If seriePar.Trim = "" Then
                seriePar = " "
            End If

            strMsg = ""
            ' A mismatch is only shown as information; the selection still succeeds and returns
            ' True.
            If IsIncongruenza_CausalePN_RevCharge(codCausale, esenzioneN6, strMsg) Then
                GestMessaggi("MSG_INFO", False, strMsg)
            End If

            Return True

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns True with a message when the causale's double-register setting disagrees with the
    ''' invoice's N6 exemption. There are two mismatches: N6 with a single register, or no N6 with a
    ''' double register. Any other combination returns False.
    ''' </summary>
    Public Overridable Function IsIncongruenza_CausalePN_RevCharge(ByVal codiceCausale As Short, ByVal esenzioneN6 As Boolean, ByRef strMsg As String) As Boolean
        Dim ds As New DataTable
        Dim isDoppioRegistro As Boolean

        strMsg = ""

        Try
            ' Looks up the causale code in TABCAUC and fills ds with the matching rows.
            ocldHhBusF.ValCodiceDb(CStr(codiceCausale), "", "TABCAUC", "0", "", ds, "", "", "")

            ' Only an exact single match is checked. If no causale is found, or more than one, the
            ' result is no incongruence.
            If ds.Rows.Count = 1 Then
                ' A double register means tb_numregi2 is non-zero. Example: tb_numregi2 = 0 with
                ' esenzioneN6 True gives True and the first message.
                isDoppioRegistro = NTSCInt(ds.Rows(0)("tb_numregi2")) <> 0

                If esenzioneN6 Then ' --> Causale non doppio registro
                    If Not isDoppioRegistro Then
                        strMsg = "Attenzione: Causale contabile non compatibile con esenzione iva N6 della fattura elettronica"
                        Return True
                    End If
                Else ' --> Causale con doppio registro
                    If isDoppioRegistro Then
                        strMsg = "Attenzione, la causale ha un doppio registro iva, ma non esiste un codice esenzione N6 nell'XML della fattura collegata"
                        Return True
                    End If
                End If
            End If

            Return False

        Catch ex As Exception
            GestException(ex)
        End Try
    End Function

End Class

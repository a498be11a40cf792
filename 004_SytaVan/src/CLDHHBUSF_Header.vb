' Copies deserialized electronic invoice headers into LANBERIA_FE_Header rows, and looks up
' customer accounts in anagra, for the partial CLDHHBUSF class. Each insert method takes an
' already parsed invoice object, one for the simplified schema and one for the standard schema. It
' reads the header blocks into local strings that start empty, then builds a single INSERT whose
' 60 values follow the 60 listed columns. The statement runs through the inherited Execute on the
' caller's DbConnection, and failures come back as False plus a message instead of an exception.
' NTSCCrLf strips line breaks from free-text fields for the standard insert,
' GetClienteByPartitaIva resolves an account number with two queries, and the short
' ImportManualeDocumento forwards to a longer ImportManualeDocumento with zero and empty defaults.
Imports SytaVan.CLN__STD


Partial Public Class CLDHHBUSF
    Inherits CLD__BASE

#Region "PEC IMPORT"

    ''' <summary>
    ''' Inserts one LANBERIA_FE_Header row from a simplified-format invoice on the caller's
    ''' connection. Columns this method never fills from the invoice get empty text, NTSCStr(" ")
    ''' or, for DataIscrizioneAlbo, NULL. Nothing assigns the transmitter contacts, supplier
    ''' contacts or TerzoInt values, so they are always empty. Returns False with msg set on any
    ''' failure inside the Try.
    ''' </summary>
    Public Overridable Function Insert_FE_HeaderFSM10(objFattElettr As FattElettr_Semplificata_1_0_1.FatturaElettronicaType, ByVal conn As System.Data.Common.DbConnection, ByVal idDatiGenerali As Integer, bodyIndex As Integer, ByRef msg As String) As Boolean
        ' Holds the whole INSERT statement, which is only built once every local below has its
        ' final value, so all reading from the invoice happens before any SQL text exists.
        Dim sqlText As String = ""
        Dim TrasmittenteTelefono As String = ""
        Dim TrasmittenteEmail As String = ""
        Dim CedPrestDenominazione As String = ""
        Dim CedPrestNome As String = ""
        Dim CedPrestCognome As String = ""
        Dim CedPrestTitolo As String = ""
        Dim CedPresCodEORI As String = ""
        Dim StabOrgIndirizzo As String = ""
        Dim StabOrgNumeroCivico As String = ""
        Dim StabOrgCAP As String = ""
        Dim StabOrgComune As String = ""
        Dim StabOrgProvincia As String = ""
        Dim StabOrgNazione As String = ""
        Dim Ufficio As String = ""
        Dim NumeroREA As String = ""
        Dim CapitaleSociale As String = ""
        Dim SocioUnico As String = ""
        Dim StatoLiquidazione As String = ""
        ' The five RapFisc fields are filled only when the seller block carries a
        ' RappresentanteFiscale, otherwise columns 44, 45 and 47 to 49 receive empty text.
        Dim RapFiscIdPaese As String = ""
        Dim RapFiscIdCodice As String = ""
        Dim RapFiscDenominazione As String = ""
        Dim RapFiscNome As String = ""
        Dim RapFiscCognome As String = ""
        Dim TerzoIntIdPaese As String = ""
        Dim TerzoIntIdCodice As String = ""
        Dim TerzoIntDenominazione As String = ""
        Dim TerzoIntNome As String = ""
        Dim TerzoIntCognome As String = ""

        Dim CedPrestTelefono As String = ""
        Dim CedPrestFax As String = ""
        Dim CedPrestEmail As String = ""
        Dim TerzoIntCodiceFiscale As String = ""
        Dim TerzoIntTitolo As String = ""
        Dim TerzoIntCodEORI As String = ""

        ' This is the bare SQL keyword, not a string value: it is concatenated into VALUES without
        ' CStrSQL, so the DataIscrizioneAlbo column receives SQL NULL rather than the four
        ' letters.
        Dim DatiAnagraficiDataIscrizioneAlbo = "NULL"

        Dim SistemaEmittente As String = ""
        ' These two reads run before the Try, so a Nothing objFattElettr or
        ' FatturaElettronicaHeader raises an exception to the caller instead of returning False
        ' with msg set.
        Dim objHead As FattElettr_Semplificata_1_0_1.DatiTrasmissioneType = objFattElettr.FatturaElettronicaHeader.DatiTrasmissione
        Dim objCedPrest As FattElettr_Semplificata_1_0_1.CedentePrestatoreType = objFattElettr.FatturaElettronicaHeader.CedentePrestatore
        ' Stays Nothing unless the seller block has a fiscal representative; it only serves as a
        ' shorter handle inside that branch.
        Dim objRapprFisc As FattElettr_Semplificata_1_0_1.RappresentanteFiscaleType = Nothing


        Try

            ' Items and ItemsElementName are parallel arrays: ItemsElementName(i) names which
            ' choice element Items(i) holds. A repeated kind overwrites the earlier value, so the
            ' last one wins, and a Nothing ItemsElementName makes Length throw, which the Catch
            ' turns into False.
            For i = 0 To objFattElettr.FatturaElettronicaHeader.CedentePrestatore.ItemsElementName.Length() - 1

                ' Any element kind other than Denominazione, Nome or Cognome is skipped, so e.g.
                ' an array holding only Nome and Cognome leaves CedPrestDenominazione empty and
                ' fills columns 14 and 15.
                If objFattElettr.FatturaElettronicaHeader.CedentePrestatore.ItemsElementName(i) = FattElettr_Semplificata_1_0_1.ItemsChoiceType3.Denominazione Then
                    CedPrestDenominazione = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Items(i))

                ElseIf objFattElettr.FatturaElettronicaHeader.CedentePrestatore.ItemsElementName(i) = FattElettr_Semplificata_1_0_1.ItemsChoiceType3.Nome Then
                    CedPrestNome = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Items(i))

                ElseIf objFattElettr.FatturaElettronicaHeader.CedentePrestatore.ItemsElementName(i) = FattElettr_Semplificata_1_0_1.ItemsChoiceType3.Cognome Then
                    CedPrestCognome = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Items(i))


                End If

            Next

            ' StabileOrganizzazione is optional: when absent, the six StabOrg locals keep their
            ' empty defaults and columns 29 to 34 get empty text.
            If objFattElettr.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione IsNot Nothing Then

                StabOrgIndirizzo = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Indirizzo)
                StabOrgNumeroCivico = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.NumeroCivico)
                StabOrgCAP = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.CAP)
                StabOrgComune = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Comune)
                StabOrgProvincia = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Provincia)
                StabOrgNazione = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Nazione)

            End If

            ' Same pattern for the REA registration: without IscrizioneREA, Ufficio through
            ' StatoLiquidazione (columns 35 to 39) stay empty.
            If objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA IsNot Nothing Then

                Ufficio = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.Ufficio)
                NumeroREA = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.NumeroREA)
                CapitaleSociale = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.CapitaleSociale)
                SocioUnico = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.SocioUnico)
                StatoLiquidazione = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.StatoLiquidazione)

            End If

            ' In the simplified schema the fiscal representative hangs under CedentePrestatore,
            ' while the standard method reads it from FatturaElettronicaHeader itself.
            If objFattElettr.FatturaElettronicaHeader.CedentePrestatore.RappresentanteFiscale IsNot Nothing Then

                objRapprFisc = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.RappresentanteFiscale

                ' IdFiscaleIVA is read without its own Nothing check, so a representative lacking
                ' it throws here and the method returns False without inserting anything.
                RapFiscIdPaese = NTSCStr(objRapprFisc.IdFiscaleIVA.IdPaese)
                RapFiscIdCodice = NTSCStr(objRapprFisc.IdFiscaleIVA.IdCodice)


                ' Uses the ItemsChoiceType4 enumeration, which the simplified schema gives to the
                ' representative's names, with the same parallel-array walk and last-one-wins rule
                ' as the seller loop.
                For i = 0 To objRapprFisc.ItemsElementName.Length() - 1

                    If objRapprFisc.ItemsElementName(i) = FattElettr_Semplificata_1_0_1.ItemsChoiceType4.Denominazione Then
                        RapFiscDenominazione = NTSCStr(objRapprFisc.Items(i))

                    ElseIf objRapprFisc.ItemsElementName(i) = FattElettr_Semplificata_1_0_1.ItemsChoiceType4.Nome Then
                        RapFiscNome = NTSCStr(objRapprFisc.Items(i))

                    ElseIf objRapprFisc.ItemsElementName(i) = FattElettr_Semplificata_1_0_1.ItemsChoiceType4.Cognome Then
                        RapFiscCognome = NTSCStr(objRapprFisc.Items(i))

                    End If

                Next

            End If

            '''CedPrestIdFiscaleIva
            Dim CedPrestIdPaeseCPI As String = ""
            ' The seller's VAT id is guarded for Nothing; when absent, columns 10 and 11 get empty
            ' text. The raw property values are stored here and only pass through NTSCStr when
            ' VALUES is built.
            Dim CedPrestIdCodiceCPI As String = ""
            If objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA IsNot Nothing Then

                CedPrestIdPaeseCPI = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdPaese
                CedPrestIdCodiceCPI = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdCodice

            End If

            '''Sede
            Dim CedPrestSedeCom As String = ""
            Dim CedPrestSedeInd As String = ""
            Dim CedPrestSedeNaz As String = ""
            Dim CedPrestSedeCAP As String = ""
            Dim CedPrestSedeProv As String = ""
            Dim CedPrestSedeNum As String = ""
            ' Sede is checked for Nothing in this method, so a missing Sede leaves columns 23 to
            ' 28 empty instead of failing; the standard method reads Sede unguarded.
            If objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Sede IsNot Nothing Then
                CedPrestSedeInd = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Sede.Indirizzo
                CedPrestSedeNaz = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Sede.Nazione
                CedPrestSedeCAP = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Sede.CAP
                CedPrestSedeProv = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Sede.Provincia
                CedPrestSedeCom = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Sede.Comune
                CedPrestSedeNum = objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Sede.NumeroCivico
            End If

            ' SistemaEmittente sits on the root invoice object, not on its header, and is the last
            ' of the 60 values.
            SistemaEmittente = NTSCStr(objFattElettr.SistemaEmittente)

            ' Column names and values are matched purely by position, 60 each, so adding or moving
            ' a column means changing the value list at the same position. Positions 16 to 20
            ' (CedPrestTitolo to NumeroIscrizioneAlbo) and 43 (RiferimentoAmministrazione) receive
            ' NTSCStr(" "), RapFiscCodiceFiscale at 46 receives CStrSQL(""), and idDatiGenerali
            ' goes in as a bare number.
            sqlText = "INSERT INTO LANBERIA_FE_Header(" &
                                                         "ID_DatiGenerali, " &
                                                         "Trasmittente_IdPaese, " &
                                                         "Trasmittente_IdCodice, " &
                                                         "ProgressivoInvio ," &
                                                         "FormatoTrasmissione, " &
                                                         "CodiceDestinatario, " &
                                                         "Trasmittente_Telefono, " &
                                                         "Trasmittente_Email, " &
                                                         "PecDestinatario ," &
                                                         "CedPrestIdPaese, " &
                                                         "CedPrestIdCodice, " &
                                                         "CedPrestCodiceFiscale, " &
                                                         "CedPrestDenominazione, " &
                                                         "CedPrestNome ," &
                                                         "CedPrestCognome, " &
                                                         "CedPrestTitolo, " &
                                                         "CedPresCodEORI," &
                                                         "AlboProfessionale, " &
                                                         "ProvinciaAlbo, " &
                                                         "NumeroIscrizioneAlbo ," &
                                                         "DataIscrizioneAlbo, " &
                                                         "RegimeFiscale, " &
                                                         "SedeIndirizzo, " &
                                                         "SedeNumeroCivico, " &
                                                         "SedeCAP, " &
                                                         "SedeComune, " &
                                                         "SedeProvincia ," &
                                                         "SedeNazione, " &
                                                         "StabOrgIndirizzo, " &
                                                         "StabOrgNumeroCivico, " &
                                                         "StabOrgCAP, " &
                                                         "StabOrgComune, " &
                                                         "StabOrgProvincia, " &
                                                         "StabOrgNazione ," &
                                                         "Ufficio, " &
                                                         "NumeroREA, " &
                                            "CapitaleSociale, " &
                                            "SocioUnico, " &
                                            "StatoLiquidazione, " &
                                            "Telefono, " &
                                            "FAX, " &
                                            "Email, " &
                                            "RiferimentoAmministrazione ," &
                                                         "RapFiscIdPaese, " &
                                                         "RapFiscIdCodice, " &
                                                         "RapFiscCodiceFiscale, " &
                                                         "RapFiscDenominazione, " &
                                                         "RapFiscNome, " &
                                                         "RapFiscCognome ," &
                                            "RapFiscTitolo, " &
                                            "RapFiscCodEORI, " &
                                                         "TerzoIntIdPaese, " &
                                            "TerzoIntIdCodice, " &
                                            "TerzoIntCodiceFiscale, " &
                                            "TerzoIntDenominazione ," &
                                            "TerzoIntNome, " &
                                            "TerzoIntCognome, " &
                                            "TerzoIntTitolo," &
                                            "TerzoIntCodEORI," &
                                            "SistemaEmittente " &
                                ") " &
                            "VALUES (" &
                                        idDatiGenerali & "," &
                                        CStrSQL(NTSCStr(objHead.IdTrasmittente.IdPaese)) & "," &
                                        CStrSQL(NTSCStr(objHead.IdTrasmittente.IdCodice)) & "," &
                                        CStrSQL(NTSCStr(objHead.ProgressivoInvio)) & "," &
                                        CStrSQL(NTSCStr(objHead.FormatoTrasmissione)) & "," &
                                        CStrSQL(NTSCStr(objHead.CodiceDestinatario)) & "," &
                                        CStrSQL(TrasmittenteTelefono) & "," &
                                        CStrSQL(TrasmittenteEmail) & "," &
                                        CStrSQL(NTSCStr(objHead.PECDestinatario)) & "," &
                                        CStrSQL(NTSCStr(CedPrestIdPaeseCPI)) & "," &
                                        CStrSQL(NTSCStr(CedPrestIdCodiceCPI)) & "," &
                                        CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.CodiceFiscale)) & "," &
                                        CStrSQL(NTSCStr(CedPrestDenominazione)) & "," &
                                        CStrSQL(NTSCStr(CedPrestNome)) & "," &
                                        CStrSQL(NTSCStr(CedPrestCognome)) & "," &
                                        CStrSQL(NTSCStr(" ")) & "," &
                                        CStrSQL(NTSCStr(" ")) & "," &
                                        CStrSQL(NTSCStr(" ")) & "," &
                                        CStrSQL(NTSCStr(" ")) & "," &
                                        CStrSQL(NTSCStr(" ")) & "," &
                                        DatiAnagraficiDataIscrizioneAlbo & "," &
                                        CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.RegimeFiscale)) & "," &
                                        CStrSQL(NTSCStr(CedPrestSedeInd)) & "," &
                                        CStrSQL(NTSCStr(CedPrestSedeNum)) & "," &
                                        CStrSQL(NTSCStr(CedPrestSedeCAP)) & "," &
                                        CStrSQL(NTSCStr(CedPrestSedeCom)) & "," &
                                        CStrSQL(NTSCStr(CedPrestSedeProv)) & "," &
                                        CStrSQL(NTSCStr(CedPrestSedeNaz)) & "," &
                                        CStrSQL(StabOrgIndirizzo) & "," &
                                        CStrSQL(StabOrgNumeroCivico) & "," &
                                        CStrSQL(StabOrgCAP) & "," &
                                        CStrSQL(StabOrgComune) & "," &
                                        CStrSQL(StabOrgProvincia) & "," &
                                        CStrSQL(StabOrgNazione) & "," &
                                        CStrSQL(Ufficio) & "," &
                                        CStrSQL(NumeroREA) & "," &
                                        CStrSQL(CapitaleSociale) & "," &
                                        CStrSQL(SocioUnico) & "," &
                                        CStrSQL(StatoLiquidazione) & "," &
                                        CStrSQL(CedPrestTelefono) & "," &
                                        CStrSQL(CedPrestFax) & "," &
                                        CStrSQL(CedPrestEmail) & "," &
                                        CStrSQL(NTSCStr(" ")) & "," &
                                        CStrSQL(RapFiscIdPaese) & "," &
                                        CStrSQL(RapFiscIdCodice) & "," &
                                        CStrSQL("") & "," &
                                        CStrSQL(RapFiscDenominazione) & "," &
                                        CStrSQL(RapFiscNome) & "," &
                                        CStrSQL(RapFiscCognome) & "," &
                                        CStrSQL(CedPrestTitolo) & "," &
                                        CStrSQL(CedPresCodEORI) & "," &
                                        CStrSQL(TerzoIntIdPaese) & "," &
                                        CStrSQL(TerzoIntIdCodice) & "," &
                                        CStrSQL(TerzoIntCodiceFiscale) & "," &
                                        CStrSQL(TerzoIntDenominazione) & "," &
                                        CStrSQL(TerzoIntNome) & "," &
                                        CStrSQL(TerzoIntCognome) & "," &
                                        CStrSQL(TerzoIntTitolo) & "," &
                                        CStrSQL(TerzoIntCodEORI) & "," &
                                        CStrSQL(SistemaEmittente) & ")"

            ' Runs on the connection the caller passed; nothing here opens, commits or closes it,
            ' so any transaction around several inserts belongs to the caller.
            Me.Execute(sqlText, CLE__APP.DBTIPO.DBAZI, conn)

            ' True is reached only after Execute returned without an exception; msg is left as the
            ' caller passed it.
            Return True

        Catch ex As Exception
            ' Only the exception message is kept, not its type or stack, so callers see text such
            ' as a database error message and a False result.
            msg = ex.Message
            Return False
        End Try



    End Function

    'Ritorna la stringa senza CarReturn e Carriage Feed
    Public Overridable Function NTSCCrLf(strValore As String) As String
        ' The value goes through NTSCStr first, so whatever NTSCStr yields for its input is what
        ' the replacements work on and what is returned on failure.
        Dim returnStr As String = NTSCStr(strValore)

        Try
            ' Removes every carriage return and every line feed, with no space put in their place:
            ' "Via Roma" & vbCrLf & "12" becomes "Via Roma12", and a lone vbLf is dropped the same
            ' way.
            returnStr = returnStr.Replace(vbCr, "").Replace(vbLf, "")

            Return returnStr

        Catch ex As Exception

            ' If the replacement throws, the value comes back exactly as NTSCStr produced it, so
            ' callers always get a result and never an exception from this function.
            Return returnStr

        End Try
    End Function

    ''' <summary>
    ''' Inserts one LANBERIA_FE_Header row from a standard-format invoice on the caller's connection.
    ''' Optional blocks such as StabileOrganizzazione, IscrizioneREA, Contatti,
    ''' RappresentanteFiscale and TerzoIntermediario leave their columns empty when absent. Returns
    ''' False with msg set on any failure inside the Try.
    ''' </summary>
    Public Overridable Function Insert_FE_Header(objFattElettr As FattElettr_1_2_1.FatturaElettronicaType, ByVal conn As System.Data.Common.DbConnection, ByVal idDatiGenerali As Integer, bodyIndex As Integer, ByRef msg As String) As Boolean
        ' Same 60-column INSERT as the simplified method, but nearly every column here is read
        ' from the invoice instead of being left blank.
        Dim sqlText As String = ""
        Dim TrasmittenteTelefono As String = ""
        Dim TrasmittenteEmail As String = ""
        Dim CedPrestDenominazione As String = ""
        Dim CedPrestNome As String = ""
        Dim CedPrestCognome As String = ""
        Dim StabOrgIndirizzo As String = ""
        Dim StabOrgNumeroCivico As String = ""
        Dim StabOrgCAP As String = ""
        Dim StabOrgComune As String = ""
        Dim StabOrgProvincia As String = ""
        Dim StabOrgNazione As String = ""
        Dim Ufficio As String = ""
        Dim NumeroREA As String = ""
        Dim CapitaleSociale As String = ""
        Dim SocioUnico As String = ""
        Dim StatoLiquidazione As String = ""
        Dim RapFiscIdPaese As String = ""
        Dim RapFiscIdCodice As String = ""
        ' Unlike the simplified method, the representative's CodiceFiscale, Titolo and CodEORI are
        ' read here and fill columns 46, 50 and 51.
        Dim RapFiscCodiceFiscale As String = ""
        Dim RapFiscDenominazione As String = ""
        Dim RapFiscNome As String = ""
        Dim RapFiscCognome As String = ""
        Dim RapFiscTitolo As String = ""
        Dim RapFiscCodEORI As String = ""
        Dim TerzoIntDenominazione As String = ""
        Dim TerzoIntNome As String = ""
        Dim TerzoIntCognome As String = ""

        Dim CedPrestTelefono As String = ""
        Dim CedPrestFax As String = ""
        Dim CedPrestEmail As String = ""
        Dim TerzoIntCodiceFiscale As String = ""
        Dim TerzoIntTitolo As String = ""
        Dim TerzoIntCodEORI As String = ""

        ' Starts as the bare NULL keyword and is replaced by CDataSQL's result only when the
        ' seller's registration date is set.
        Dim DatiAnagraficiDataIscrizioneAlbo = "NULL"

        Dim SistemaEmittente As String = ""
        ' As in the simplified method, these reads precede the Try, so a Nothing invoice or header
        ' throws to the caller rather than returning False.
        Dim objHead As FattElettr_1_2_1.DatiTrasmissioneType = objFattElettr.FatturaElettronicaHeader.DatiTrasmissione
        Dim objCedPrest As FattElettr_1_2_1.CedentePrestatoreType = objFattElettr.FatturaElettronicaHeader.CedentePrestatore
        Dim objRapprFisc As FattElettr_1_2_1.RappresentanteFiscaleType = Nothing
        ' Set only when the header carries TerzoIntermediarioOSoggettoEmittente; all eight
        ' TerzoInt columns otherwise stay empty.
        Dim objTerzoInt As FattElettr_1_2_1.TerzoIntermediarioSoggettoEmittenteType = Nothing
        Try

            'le due righe con contatti sono state tolte dalla 1.2.3, vengono mantenute per la 1.2.1
            If objHead.ContattiTrasmittente IsNot Nothing Then

                ' Transmitter contacts are read only when ContattiTrasmittente exists. Later the
                ' phone goes through NTSCCrLf before insertion while the email does not.
                TrasmittenteTelefono = NTSCStr(objHead.ContattiTrasmittente.Telefono)
                TrasmittenteEmail = NTSCStr(objHead.ContattiTrasmittente.Email)

            End If

            ' Names live under DatiAnagrafici.Anagrafica in this schema; if either is Nothing the
            ' Length call throws and the method returns False.
            For i = 0 To objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName.Length() - 1

                If objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName(i) = FattElettr_1_2_1.ItemsChoiceType3.Denominazione Then
                    CedPrestDenominazione = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items(i))
                    ' Only the company name gets line breaks stripped here; Nome and Cognome are
                    ' stored as NTSCStr returns them. NTSCCrLf applies NTSCStr again, so the extra
                    ' pass leaves the text otherwise unchanged.
                    CedPrestDenominazione = NTSCCrLf(CedPrestDenominazione)

                ElseIf objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName(i) = FattElettr_1_2_1.ItemsChoiceType3.Nome Then
                    CedPrestNome = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items(i))

                ElseIf objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.ItemsElementName(i) = FattElettr_1_2_1.ItemsChoiceType3.Cognome Then
                    CedPrestCognome = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Items(i))

                End If

            Next

            ' Optional block: missing StabileOrganizzazione leaves columns 29 to 34 empty, and
            ' only StabOrgIndirizzo is later passed through NTSCCrLf.
            If objFattElettr.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione IsNot Nothing Then

                StabOrgIndirizzo = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Indirizzo)
                StabOrgNumeroCivico = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.NumeroCivico)
                StabOrgCAP = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.CAP)
                StabOrgComune = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Comune)
                StabOrgProvincia = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Provincia)
                StabOrgNazione = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Nazione)

            End If

            ' Missing IscrizioneREA leaves Ufficio, NumeroREA, CapitaleSociale, SocioUnico and
            ' StatoLiquidazione empty.
            If objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA IsNot Nothing Then

                Ufficio = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.Ufficio)
                NumeroREA = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.NumeroREA)
                CapitaleSociale = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.CapitaleSociale)
                SocioUnico = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.SocioUnico)
                StatoLiquidazione = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.StatoLiquidazione)

            End If

            ' Seller contacts feed columns 40 to 42 (Telefono, FAX, Email); without Contatti all
            ' three stay empty.
            If objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Contatti IsNot Nothing Then

                CedPrestTelefono = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Contatti.Telefono)
                CedPrestEmail = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Contatti.Email)
                CedPrestFax = NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Contatti.Fax)

            End If

            ' Once RappresentanteFiscale exists, its DatiAnagrafici, IdFiscaleIVA and Anagrafica
            ' are read without further checks, so any of them being Nothing makes the whole method
            ' return False.
            If objFattElettr.FatturaElettronicaHeader.RappresentanteFiscale IsNot Nothing Then

                objRapprFisc = objFattElettr.FatturaElettronicaHeader.RappresentanteFiscale

                RapFiscIdPaese = NTSCStr(objRapprFisc.DatiAnagrafici.IdFiscaleIVA.IdPaese)
                RapFiscIdCodice = NTSCStr(objRapprFisc.DatiAnagrafici.IdFiscaleIVA.IdCodice)
                RapFiscCodiceFiscale = NTSCStr(objRapprFisc.DatiAnagrafici.CodiceFiscale)

                RapFiscTitolo = NTSCStr(objRapprFisc.DatiAnagrafici.Anagrafica.Titolo)
                RapFiscCodEORI = NTSCStr(objRapprFisc.DatiAnagrafici.Anagrafica.CodEORI)


                ' Same parallel-array walk as for the seller, with the shared ItemsChoiceType3
                ' enumeration; a repeated name kind keeps the last value.
                For i = 0 To objRapprFisc.DatiAnagrafici.Anagrafica.ItemsElementName.Length() - 1

                    If objRapprFisc.DatiAnagrafici.Anagrafica.ItemsElementName(i) = FattElettr_1_2_1.ItemsChoiceType3.Denominazione Then
                        RapFiscDenominazione = NTSCStr(objRapprFisc.DatiAnagrafici.Anagrafica.Items(i))

                    ElseIf objRapprFisc.DatiAnagrafici.Anagrafica.ItemsElementName(i) = FattElettr_1_2_1.ItemsChoiceType3.Nome Then
                        RapFiscNome = NTSCStr(objRapprFisc.DatiAnagrafici.Anagrafica.Items(i))

                    ElseIf objRapprFisc.DatiAnagrafici.Anagrafica.ItemsElementName(i) = FattElettr_1_2_1.ItemsChoiceType3.Cognome Then
                        RapFiscCognome = NTSCStr(objRapprFisc.DatiAnagrafici.Anagrafica.Items(i))

                    End If

                Next

            End If

            ' These two start empty and go to columns 52 and 53; they are only filled when the
            ' intermediary block exists and the test below passes.
            Dim TerzoIntIdFiscaleIVAIdCodice = ""
            Dim TerzoIntIdFiscaleIVAIdPaese = ""
            If objFattElettr.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente IsNot Nothing Then

                objTerzoInt = objFattElettr.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente


                ' The id object itself is converted with NTSCStr and compared with empty text.
                ' Only when that gives non-empty text are IdPaese and IdCodice read; otherwise
                ' both columns stay empty.
                If NTSCStr(objTerzoInt.DatiAnagrafici.IdFiscaleIVA) <> "" Then

                    TerzoIntIdFiscaleIVAIdPaese = NTSCStr(objTerzoInt.DatiAnagrafici.IdFiscaleIVA.IdPaese)
                    TerzoIntIdFiscaleIVAIdCodice = NTSCStr(objTerzoInt.DatiAnagrafici.IdFiscaleIVA.IdCodice)

                End If


                ' CodiceFiscale, Titolo and CodEORI are read whenever the intermediary block
                ' exists, and a Nothing Anagrafica throws here and leads to a False result.
                TerzoIntCodiceFiscale = NTSCStr(objTerzoInt.DatiAnagrafici.CodiceFiscale)
                TerzoIntTitolo = NTSCStr(objTerzoInt.DatiAnagrafici.Anagrafica.Titolo)
                TerzoIntCodEORI = NTSCStr(objTerzoInt.DatiAnagrafici.Anagrafica.CodEORI)


                For i = 0 To objTerzoInt.DatiAnagrafici.Anagrafica.ItemsElementName.Length() - 1

                    If objTerzoInt.DatiAnagrafici.Anagrafica.ItemsElementName(i) = FattElettr_1_2_1.ItemsChoiceType3.Denominazione Then
                        TerzoIntDenominazione = NTSCStr(objTerzoInt.DatiAnagrafici.Anagrafica.Items(i))

                    ElseIf objTerzoInt.DatiAnagrafici.Anagrafica.ItemsElementName(i) = FattElettr_1_2_1.ItemsChoiceType3.Nome Then
                        TerzoIntNome = NTSCStr(objTerzoInt.DatiAnagrafici.Anagrafica.Items(i))

                    ElseIf objTerzoInt.DatiAnagrafici.Anagrafica.ItemsElementName(i) = FattElettr_1_2_1.ItemsChoiceType3.Cognome Then
                        TerzoIntCognome = NTSCStr(objTerzoInt.DatiAnagrafici.Anagrafica.Items(i))

                    End If

                Next

            End If

            ' Comparing with Nothing uses VB's default-value comparison, so while the date holds
            ' its type's default the column keeps the NULL keyword; any other date is turned by
            ' CDataSQL into text that is concatenated as is, without CStrSQL.
            If objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.DataIscrizioneAlbo <> Nothing Then

                DatiAnagraficiDataIscrizioneAlbo = CDataSQL(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.DataIscrizioneAlbo)

            End If

            ' The system name is stripped of line breaks only when VALUES is built, together with
            ' the phone, Sede address, Comune, Provincia, Nazione and StabOrgIndirizzo.
            SistemaEmittente = NTSCStr(objFattElettr.SistemaEmittente)


            ' Columns and values pair by position, 60 each, exactly as in the simplified method.
            ' Sede, DatiAnagrafici and its IdFiscaleIVA are read here without Nothing checks, so
            ' an invoice lacking any of them fails with False and no row is written.
            sqlText = "INSERT INTO LANBERIA_FE_Header(" &
                                                         "ID_DatiGenerali, " &
                                                         "Trasmittente_IdPaese, " &
                                                         "Trasmittente_IdCodice, " &
                                                         "ProgressivoInvio ," &
                                                         "FormatoTrasmissione, " &
                                                         "CodiceDestinatario, " &
                                                         "Trasmittente_Telefono, " &
                                                         "Trasmittente_Email, " &
                                                         "PecDestinatario ," &
                                                         "CedPrestIdPaese, " &
                                                         "CedPrestIdCodice, " &
                                                         "CedPrestCodiceFiscale, " &
                                                         "CedPrestDenominazione, " &
                                                         "CedPrestNome ," &
                                                         "CedPrestCognome, " &
                                                         "CedPrestTitolo, " &
                                                         "CedPresCodEORI," &
                                                         "AlboProfessionale, " &
                                                         "ProvinciaAlbo, " &
                                                         "NumeroIscrizioneAlbo ," &
                                                         "DataIscrizioneAlbo, " &
                                                         "RegimeFiscale, " &
                                                         "SedeIndirizzo, " &
                                                         "SedeNumeroCivico, " &
                                                         "SedeCAP, " &
                                                         "SedeComune, " &
                                                         "SedeProvincia ," &
                                                         "SedeNazione, " &
                                                         "StabOrgIndirizzo, " &
                                                         "StabOrgNumeroCivico, " &
                                                         "StabOrgCAP, " &
                                                         "StabOrgComune, " &
                                                         "StabOrgProvincia, " &
                                                         "StabOrgNazione ," &
                                                         "Ufficio, " &
                                                         "NumeroREA, " &
                                            "CapitaleSociale, " &
                                            "SocioUnico, " &
                                            "StatoLiquidazione, " &
                                            "Telefono, " &
                                            "FAX, " &
                                            "Email, " &
                                            "RiferimentoAmministrazione ," &
                                                         "RapFiscIdPaese, " &
                                                         "RapFiscIdCodice, " &
                                                         "RapFiscCodiceFiscale, " &
                                                         "RapFiscDenominazione, " &
                                                         "RapFiscNome, " &
                                                         "RapFiscCognome ," &
                                            "RapFiscTitolo, " &
                                            "RapFiscCodEORI, " &
                                                         "TerzoIntIdPaese, " &
                                            "TerzoIntIdCodice, " &
                                            "TerzoIntCodiceFiscale, " &
                                            "TerzoIntDenominazione ," &
                                            "TerzoIntNome, " &
                                            "TerzoIntCognome, " &
                                            "TerzoIntTitolo," &
                                            "TerzoIntCodEORI," &
                                            "SistemaEmittente " &
                                ") " &
                            "VALUES (" &
                                        idDatiGenerali & "," &
                                        CStrSQL(NTSCStr(objHead.IdTrasmittente.IdPaese)) & "," &
                                        CStrSQL(NTSCStr(objHead.IdTrasmittente.IdCodice)) & "," &
                                        CStrSQL(NTSCStr(objHead.ProgressivoInvio)) & "," &
                                        CStrSQL(NTSCStr(objHead.FormatoTrasmissione)) & "," &
                                        CStrSQL(NTSCStr(objHead.CodiceDestinatario)) & "," &
                                        CStrSQL(NTSCCrLf(TrasmittenteTelefono)) & "," &
                                        CStrSQL(TrasmittenteEmail) & "," &
                                        CStrSQL(NTSCStr(objHead.PECDestinatario)) & "," &
                                        CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese)) & "," &
                                        CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice)) & "," &
                                        CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale)) & "," &
                                        CStrSQL(CedPrestDenominazione) & "," &
                                        CStrSQL(CedPrestNome) & "," &
                                        CStrSQL(CedPrestCognome) & "," &
                                        CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Titolo)) & "," &
                                        CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.CodEORI)) & "," &
                                        CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.AlboProfessionale)) & "," &
                                        CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.ProvinciaAlbo)) & "," &
                                        CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.NumeroIscrizioneAlbo)) & "," &
                                        DatiAnagraficiDataIscrizioneAlbo & "," &
                                        CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.RegimeFiscale)) & "," &
                                        CStrSQL(NTSCCrLf(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Sede.Indirizzo))) & "," &
                                        CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Sede.NumeroCivico)) & "," &
                                        CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Sede.CAP)) & "," &
                                        CStrSQL(NTSCCrLf(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Sede.Comune))) & "," &
                                        CStrSQL(NTSCCrLf(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Sede.Provincia))) & "," &
                                        CStrSQL(NTSCCrLf(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.Sede.Nazione))) & "," &
                                        CStrSQL(NTSCCrLf(StabOrgIndirizzo)) & "," &
                                        CStrSQL(StabOrgNumeroCivico) & "," &
                                        CStrSQL(StabOrgCAP) & "," &
                                        CStrSQL(StabOrgComune) & "," &
                                        CStrSQL(StabOrgProvincia) & "," &
                                        CStrSQL(StabOrgNazione) & "," &
                                        CStrSQL(Ufficio) & "," &
                                        CStrSQL(NumeroREA) & "," &
                                        CStrSQL(CapitaleSociale) & "," &
                                        CStrSQL(SocioUnico) & "," &
                                        CStrSQL(StatoLiquidazione) & "," &
                                        CStrSQL(CedPrestTelefono) & "," &
                                        CStrSQL(CedPrestFax) & "," &
                                        CStrSQL(CedPrestEmail) & "," &
                                        CStrSQL(NTSCStr(objFattElettr.FatturaElettronicaHeader.CedentePrestatore.RiferimentoAmministrazione)) & "," &
                                        CStrSQL(RapFiscIdPaese) & "," &
                                        CStrSQL(RapFiscIdCodice) & "," &
                                        CStrSQL(RapFiscCodiceFiscale) & "," &
                                        CStrSQL(RapFiscDenominazione) & "," &
                                        CStrSQL(RapFiscNome) & "," &
                                        CStrSQL(RapFiscCognome) & "," &
                                        CStrSQL(RapFiscTitolo) & "," &
                                        CStrSQL(RapFiscCodEORI) & "," &
                                        CStrSQL(TerzoIntIdFiscaleIVAIdPaese) & "," &
                                        CStrSQL(TerzoIntIdFiscaleIVAIdCodice) & "," &
                                        CStrSQL(TerzoIntCodiceFiscale) & "," &
                                        CStrSQL(TerzoIntDenominazione) & "," &
                                        CStrSQL(TerzoIntNome) & "," &
                                        CStrSQL(TerzoIntCognome) & "," &
                                        CStrSQL(TerzoIntTitolo) & "," &
                                        CStrSQL(TerzoIntCodEORI) & "," &
                                        CStrSQL(NTSCCrLf(SistemaEmittente)) & ")"

            ' Executes on the caller's connection with the DBAZI database kind; commit and close
            ' stay with the caller.
            Me.Execute(sqlText, CLE__APP.DBTIPO.DBAZI, conn)

            ' Success means only that Execute did not throw; msg is untouched.
            Return True

        Catch ex As Exception
            ' The caller receives just the exception message; the statement text in sqlText is not
            ' reported.
            msg = ex.Message
            Return False
        End Try



    End Function

#End Region

    ''' <summary>
    ''' Looks up one active customer account by two codes and returns its an_conto in conto. It
    ''' returns True whenever both queries run, even with no match, so callers must treat conto = 0
    ''' as "no unique customer found". Only a thrown exception gives False.
    ''' </summary>
    Public Overridable Function GetClienteByPartitaIva(strDitta As String, partitaIva As String, codiceFiscale As String, isClienteEstero As Boolean, strStatoIso As String, ByRef conto As Integer, ByRef strErrore As String) As Boolean
        Dim sqlText As String = ""
        Dim tb As DataTable = New DataTable
        Dim tbCodiceFiscale As DataTable = New DataTable
        Try
            ' Reset before any query, so an earlier caller value never survives: a miss, an
            ' ambiguous result or an exception all leave conto at 0.
            conto = 0
            If isClienteEstero Then
                ' For a foreign customer the VAT number is compared against the trimmed an_codfis
                ' column, not an_pariva, and only rows with an_tipo 'C' and an_status 'A' for this
                ' company count.
                sqlText = "SELECT an_conto, an_descr1 FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_tipo = 'C' and an_status = 'A' AND rtrim(ltrim(an_codfis)) = " & CStrSQL(partitaIva.Trim())
                ' The lookups pass Nothing as the connection argument, unlike the inserts above,
                ' which use the caller's conn.
                tb = OpenRecordset(sqlText, CLE__APP.DBTIPO.DBAZI, Nothing)

                ' Second foreign attempt prefixes the country code: strStatoIso " DE" and
                ' partitaIva "123 " become "DE123". A Nothing strStatoIso, partitaIva or
                ' codiceFiscale makes Trim throw, and the method returns False.
                sqlText = "SELECT an_conto, an_descr1 FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_tipo = 'C' and an_status = 'A' AND rtrim(ltrim(an_codfis)) = " & CStrSQL(strStatoIso.Trim() & partitaIva.Trim())
                tbCodiceFiscale = OpenRecordset(sqlText, CLE__APP.DBTIPO.DBAZI, Nothing)
            Else
                ' Domestic customers are matched first on the trimmed an_pariva against the
                ' trimmed VAT number.
                sqlText = "SELECT an_conto, an_descr1 FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_tipo = 'C' and an_status = 'A' AND rtrim(ltrim(an_pariva)) = " & CStrSQL(partitaIva.Trim())
                tb = OpenRecordset(sqlText, CLE__APP.DBTIPO.DBAZI, Nothing)

                ' The domestic fallback compares the tax code, not the VAT number, with an_codfis.
                sqlText = "SELECT  an_conto, an_descr1 FROM anagra WHERE codditt = " & CStrSQL(strDitta) & " AND an_tipo = 'C' and an_status = 'A' AND rtrim(ltrim(an_codfis)) = " & CStrSQL(codiceFiscale.Trim())
                tbCodiceFiscale = OpenRecordset(sqlText, CLE__APP.DBTIPO.DBAZI, Nothing)
            End If

            ' Exactly one row is required, and the first query wins: with counts (1, 3) tb gives
            ' the account; with (2, 1) the ambiguous first result is skipped and tbCodiceFiscale
            ' decides; with (0, 0) or (2, 2) conto stays 0.
            If tb.Rows.Count = 1 Then
                conto = NTSCInt(tb.Rows(0).Item("an_conto"))
            ElseIf tbCodiceFiscale.Rows.Count = 1 Then
                conto = NTSCInt(tbCodiceFiscale.Rows(0).Item("an_conto"))
            End If

            ' The return value only reports that no exception occurred; whether a customer was
            ' found is carried by conto.
            GetClienteByPartitaIva = True
        Catch ex As Exception
            ' ToString keeps the exception type and stack trace, which is more than the insert
            ' methods put into msg.
            strErrore = ex.ToString()
            GetClienteByPartitaIva = False
        End Try

    End Function

    ''' <summary>
    ''' Shorter entry point that takes the same leading arguments as the 15-argument
    ''' ImportManualeDocumento.
    ''' </summary>
    Public Overridable Function ImportManualeDocumento(idDatiGenerali As Integer, idBusinessFile As Integer, codditt As String, tipork As String, dataDoc As DateTime, codFiscale As String, partitaIva As String, ragSociale As String, numero As String, serie As String, numDoc As Integer, ByRef msg As String) As Boolean
        ' Forwards every argument unchanged and fills the three extra parameters with the Decimal
        ' zero 0D, the integer 0 and empty text, returning that call's result; msg is passed
        ' ByRef, so its message reaches this caller.
        Return ImportManualeDocumento(idDatiGenerali, idBusinessFile, codditt, tipork, dataDoc, codFiscale, partitaIva, ragSociale, numero, serie, numDoc, 0D, 0, "", msg)
    End Function

End Class

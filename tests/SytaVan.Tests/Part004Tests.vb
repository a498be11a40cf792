Imports System.IO
Imports Lanveren.BusinessObject.Utilities.Utility

''' <summary>
''' 004, CLEHHBUSF (BEHHBUSF, data class CLDHHBUSF in BDHHBUSF) as the plug-ins create it: NTSIstanziaDll(..., "BNHHBUSF",
''' "BEHHBUSF") and Init. Archiving, viewing and barcodes go through 058's SDK behind the Business File integration and
''' licence checks, which stay: the tests run what stands up to the check and right after it.
''' </summary>
Public Class Part004Tests

    Friend Shared Function NuovaBusf(ByVal menu As CLE__MENU) As CLEHHBUSF
        Dim o As Object = Nothing, strErr As String = ""
        Assert.True(CLN__STD.NTSIstanziaDll(menu.App.ServerDir, menu.App.NetDir, "BNHHBUSF", "BEHHBUSF", o, strErr), strErr)
        Dim busf As CLEHHBUSF = o
        Assert.True(busf.Init(menu.App, Nothing, menu.oCleComm, "", False, "", ""), Log(menu))
        Return busf
    End Function

    ' A customer's documents: archiving from the toolbar (and, through the same guard, viewing and the generic
    ' barcode) is refused while the archive integration is not active; the keys it would archive under are the
    ' customer's and the lead tied to it.
    <Fact>
    Public Sub Busf_ClienteArchiviazioneRifiutataChiaviCliente()
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES (@p0, 4001, 'BIANCHI SRL', 'C')", Ditta)
        Esegui("INSERT INTO leads (codditt, le_codlead, le_conto, le_coddest) VALUES (@p0, 77, 4001, 0)", Ditta)
        Dim menu = NuovoMenu()
        Dim busf = NuovaBusf(menu)
        Dim strLog As String = Path.Combine(Path.GetTempPath(), "SytaVanHost.log")
        Dim nInizio As Long = If(File.Exists(strLog), New FileInfo(strLog).Length, 0)
        busf.ClientiFornitori_ArchiviazioneDaToolbar()
        busf.Generico_StampaBarcodeGenerico(1)
        Assert.Null(busf.objSdk)
        Dim strNuovo As String = File.ReadAllText(strLog).Substring(CInt(nInizio))
        Assert.Contains("CLEHHBUSF.ClientiFornitori_ArchiviazioneDaToolbar: archive integration not active", strNuovo)

        Dim leads As List(Of Integer) = Nothing
        Assert.True(busf.GetListaLeads(Ditta, 4001, 0, False, False, True, leads))
        Dim lista As List(Of ClsInfoSalvataggio) = Nothing
        Assert.True(CLEHHCRAR.ClientiFornitori_CreazioneChiaviSalvataggio(menu.App.Db.Nome, Ditta, 4001, leads, lista))
        Dim princ = lista.Single(Function(i) i.bPrincipale)
        Assert.Equal("anagra", princ.TabellaGestionale)
        Assert.Equal("4001", princ.ListCampiValore("an_conto"))
        Assert.Equal("77", lista.Single(Function(i) i.TabellaGestionale = "leads").ListCampiValore("le_codlead"))
    End Sub

    ' 018 IntegraBus's switch "Disattiva/Attiva integrazione" turned off, then on, as its button runs it on an ERP database
    ' (046 QueryCustom.BusIntegrazione on REGDIR/REGPROP) and as 018 reads it back: CLEHHBUSF reads the option off, then on,
    ' through the host's settings. The wizard reaches each ERP database through its stored connection, whose password is
    ' keyed on the licence code (TnetSql reads KEY_DatiLicenza), so the switch runs here on the ERP database as the
    ' current connection, behind that point.
    <Fact>
    Public Sub Busf_LeggeLIntegrazioneDiIntegraBus()
        TnetSql.ConnectionString = Connessione
        Try
            For Each bAttiva As Boolean In {False, True}
                Dim strErr As String = ""
                Assert.True(Lanveren.Model.DB.QueryCustom.BusIntegrazione(bAttiva, "", strErr), strErr)
                Assert.Equal(bAttiva, Lanveren.Model.DB.QueryCustom.BusIsIntegrato("", strErr))
                Assert.Equal(bAttiva, NuovaBusf(NuovoMenu()).bBusinessFileAttivoAll)
            Next
        Finally
            TnetSql.ConnectionString = ""
        End Try
    End Sub

    ' A received invoice XML is read and its body stored in the LANBERIA_FE_* tables under a new general-data id, as
    ' InsertXML_Acquisto does.
    <Fact>
    Public Sub Busf_ImportaFatturaRicevuta()
        Dim menu = NuovoMenu()
        Dim busf = NuovaBusf(menu)
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "p004_" & Guid.NewGuid.ToString("N") & ".xml")
        File.WriteAllText(strFile, FatturaXml())
        Dim versione As ClsVersione.VersioneFatturaElettronica
        Assert.True(ClsVersione.GetVersioneXmlFatturaElettr(strFile, versione))
        Dim obj As Object = Nothing, strErr As String = ""
        Assert.True(busf.FattElettr_GetObjFattElettrStreamXml(versione, busf.GetUTF8ByteArray(File.ReadAllText(strFile)), obj, strErr), strErr)
        ' The new general-data id comes from the ERP database's function (CLDHHBUSF.Get_IDDatiGenerali asks the host's
        ' MASTER connection, the ERP database, for it).
        Dim nId As Integer = CInt(Esegui("SELECT dbo.Fnc_LANBERIA_Get_New_DatiGenerali()").Rows(0)(0))
        Try
            Assert.True(busf.ocldHhBusF.Insert_FE_XML(obj, nId, "A", 0, strErr), strErr & Log(menu))
            Dim dg = Esegui("SELECT TipoDocumento, NumeroDocumento FROM LANBERIA_FE_DatiGenerali WHERE ID_DatiGenerali = @p0", nId)
            Assert.Equal("TD01", dg.Rows(0)("TipoDocumento"))
            Assert.Equal("A77", dg.Rows(0)("NumeroDocumento"))
            Assert.Equal("CONSULENZA", Esegui("SELECT Descrizione FROM LANBERIA_FE_DettLinee WHERE ID_DatiGenerali = @p0", nId).Rows(0)(0))
        Finally
            ' The other plug-ins' tests number their invoices from 1 in the same database.
            Esegui("DELETE FROM LANBERIA_FE_DatiGenerali WHERE ID_DatiGenerali = @p0; DELETE FROM LANBERIA_FE_Header WHERE ID_DatiGenerali = @p0; " &
                   "DELETE FROM LANBERIA_FE_DettLinee WHERE ID_DatiGenerali = @p0; DELETE FROM LANBERIA_FE_DatiRiepilogo WHERE ID_DatiGenerali = @p0", nId)
        End Try
    End Sub

    ' An NSO order's lines are linked to the commitment's rows by line number; a row with no order line is unlinked.
    <Fact>
    Public Sub Busf_CollegaOrdineNso()
        Esegui("INSERT INTO LANBERIA_NSO_Order (codditt, or_id_nso, or_id_sbd, or_id, or_issue_date, or_buyer_customer_party_endpoint_id, or_contract_id) VALUES (@p0, 5, 1, 'ORD-5', '2026-10-01', 'UFXYZ1', 'CT-9')", Ditta)
        Esegui("INSERT INTO LANBERIA_NSO_OrderMovord (codditt, ot_id_nso, ot_id_sbd, ot_tipork, ot_anno, ot_serie, ot_numord, ot_riga) VALUES (@p0, 5, 1, 'R', 2026, 'A', 12, 1)", Ditta)
        Esegui("INSERT INTO LANBERIA_NSO_OrderLineMovord (codditt, olt_id_nso, olt_id_sbd, olt_riga, olt_id_line, olt_tipork, olt_anno, olt_serie, olt_numord) VALUES (@p0, 5, 1, 1, '10', 'R', 2026, 'A', 12)", Ditta)
        Dim dttET As New DataTable
        For Each c As String In {"et_tipork", "et_anno", "et_serie", "et_numdoc"}
            dttET.Columns.Add(c)
        Next
        dttET.Rows.Add("R", 2026, "A", 12)
        Dim dttEC As New DataTable
        dttEC.Columns.Add("ec_riga", GetType(Integer))
        For Each c As String In {"xx_veltadex_id_nso", "xx_veltadex_id_sbd", "xx_veltadex_id", "xx_veltadex_issue_date", "xx_veltadex_endpoint_id", "xx_veltadex_reference_id",
                                 "xx_veltadex_additional_id_cup", "xx_veltadex_additional_id_conv", "xx_veltadex_contract_id", "xx_veltadex_tax_exclusive_amountt", "xx_veltadex_id_linea"}
            dttEC.Columns.Add(c, GetType(Object))
        Next
        dttEC.Rows.Add(1)
        dttEC.Rows.Add(2)
        dttEC.Rows(1)("xx_veltadex_id_nso") = 9
        Dim menu = NuovoMenu()
        Dim busf = NuovaBusf(menu)
        Try
            busf.CollegaOrdiniNSO(Ditta, dttET, dttEC)
            Assert.Equal(5, CInt(dttEC.Rows(0)("xx_veltadex_id_nso")))
            Assert.Equal("ORD-5", dttEC.Rows(0)("xx_veltadex_id"))
            Assert.Equal("CT-9", dttEC.Rows(0)("xx_veltadex_contract_id"))
            Assert.Equal("10", CStr(dttEC.Rows(0)("xx_veltadex_id_linea")))
            Assert.Equal(0, CInt(dttEC.Rows(1)("xx_veltadex_id_nso")))
        Finally
            ' 025's zoom test counts the company's orders in the same database.
            Esegui("DELETE FROM LANBERIA_NSO_Order WHERE codditt = @p0 AND or_id_nso = 5", Ditta)
        End Try
    End Sub

    ' The journal model of a received invoice: the registration model (causal, counter-account at 100%, VAT code) and the
    ' invoice's VAT summary make the entry's VAT line and counter-account line for the supplier.
    <Fact>
    Public Sub Busf_CompilaModelloRegistrazione()
        If Esegui("SELECT * FROM tabanaz WHERE codditt = @p0", Ditta).Rows.Count = 0 Then
            Esegui("INSERT INTO tabanaz (codditt, tb_azrags, tb_escomp) VALUES (@p0, 'DITTA DEMO', 2026)", Ditta)
        End If
        Esegui("INSERT INTO tabcauc (codditt, tb_codcauc, tb_descauc, tb_tipreg, tb_segnoiva) VALUES (@p0, 41, 'FATTURA ACQUISTO', 'A', 'A')", Ditta)
        Esegui("INSERT INTO tabciva (codditt, tb_codciva, tb_desciva, tb_aliq) VALUES (@p0, 41, 'IVA 22%', 22)", Ditta)
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES (@p0, 40010001, 'SERVIZI', 'S'), (@p0, 4101, 'FORNITORE SRL', 'F')", Ditta)
        Esegui("INSERT INTO LANBERIA_FEPA_ModelliRegistrazione (codditt, tb_codmodello, tb_descrmodello, tb_causale, tb_tipodocumento, tb_regauto, tb_tipocontrop) VALUES (@p0, 41, 'SERVIZI', 41, 'F', 'N', 2)", Ditta)
        Esegui("INSERT INTO LANBERIA_FEPA_MODELLI_IVA (codditt, mi_codmodello, mi_riga, mi_codiva, mi_aliqiva) VALUES (@p0, 41, 1, 41, 22)", Ditta)
        Esegui("INSERT INTO LANBERIA_FEPA_MODELLI_CONTROP (codditt, mc_codmodello, mc_riga, mc_codcontocontr, mc_percentuale) VALUES (@p0, 41, 1, 40010001, 100)", Ditta)
        Esegui("INSERT INTO LANBERIA_FE_DatiRiepilogo (ID_DatiGenerali, ID_DatiRiepilogo, AliquotaIVA, ImponibileImporto, Imposta, EsigibilitaIVA) VALUES (4100, 1, 22, 100, 22, 'I')")
        Esegui("INSERT INTO LANBERIA_FE_DettLinee (ID_DatiGenerali, ID_DettaglioLinee, NumeroLinea, Descrizione, PrezzoTotale, AliquotaIVA) VALUES (4100, 1, 1, 'CONSULENZA', 100, 22)")
        Esegui("INSERT INTO LANBERIA_FEPA_Fatture (codditt, ie_nome_fattura, ie_id_sdi, ie_contoBus, ie_tipoDoc, ie_tipoDocBus, ie_numDoc, ie_dataDoc, ie_totale, ie_id_DatiGenerali) " &
               "VALUES (@p0, 'IT05550550550_00M41', '4141', 4101, 'TD01', 'F', 'M41', '2026-11-20', 122, 4100)", Ditta)
        Dim dr As DataRow = Esegui("SELECT * FROM LANBERIA_FEPA_Fatture WHERE ie_nome_fattura = 'IT05550550550_00M41'").Rows(0)
        Dim menu = NuovoMenu()
        Dim busf = NuovaBusf(menu)
        Dim modello As FAEP_ModelloRegistrazionePrimaNota = Nothing, strErr As String = ""
        Assert.True(busf.PrimaNota_CompilaModelloRegistrazione(41, New Date(2026, 11, 25), False, dr, modello, strErr), strErr & Log(menu))
        Assert.Equal(41, modello.Causale)
        Assert.Equal(4101, modello.Conto)
        Assert.Equal(122D, modello.TotaleDocumento)
        Assert.True(modello.CodiciControp.Count = 1, String.Join("|", modello.ErrorList.Select(Function(e) e.Messaggio)))
        Assert.Equal(40010001, modello.CodiciControp(0).Codice)
        Assert.Equal(100D, modello.CodiciControp(0).Importo)
        Assert.Equal(1, modello.CodiciIva.Count)
    End Sub

    ' A customer is found by its tax code when the caller asks for customers (016's NSO console passes "C").
    <Fact>
    Public Sub Busf_ClienteDaCodiceFiscale()
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo, an_codfis, an_status) VALUES (@p0, 4201, 'ROSSI MARIO', 'C', 'RSSMRA70A01F205X', 'A')", Ditta)
        Dim busf = NuovaBusf(NuovoMenu())
        Dim nConto As Integer = 0, strErr As String = ""
        Assert.True(busf.ocldHhBusF.GetClienteFornitoreByCodFiscale(Ditta, "RSSMRA70A01F205X", "C", True, nConto, strErr), strErr)
        Assert.Equal(4201, nConto)
    End Sub

    ' Two general registry records share the VAT number, one of them with the same tax code: that one is returned.
    <Fact>
    Public Sub Busf_AnagraficaGeneraleDaPartitaIvaECodiceFiscale()
        Esegui("INSERT INTO ANAGEN (ag_codanag, ag_descr1, ag_pariva, ag_codfis) VALUES (11, 'VERDI SRL', '01234567890', '01234567890'), (12, 'VERDI SRL SEDE', '01234567890', '')")
        Dim busf = NuovaBusf(NuovoMenu())
        Dim dtt As DataTable = Nothing
        Assert.True(busf.ocldHhBusF.CercaAnagenDaPivaCodf(Ditta, "01234567890", "01234567890", dtt, ""))
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal(11, CInt(dtt.Rows(0)("ag_codanag")))
    End Sub

    ' The NSO orders of a commitment being saved, when some lines (new and previous) have no order id and others 0.
    <Fact>
    Public Sub Busf_OrdiniNsoRigheSenzaOrdine()
        Dim dttEC As New DataTable
        dttEC.Columns.Add("xx_veltadex_id_nso", GetType(Integer))
        dttEC.Columns.Add("xx_veltadex_id_sbd", GetType(Integer))
        dttEC.Columns.Add("xx_veltadex_id", GetType(String))
        dttEC.Columns.Add("xx_veltadex_issue_date", GetType(Date))
        dttEC.Columns.Add("xx_veltadex_reference_id", GetType(String))
        dttEC.Columns.Add("xx_veltadex_tax_exclusive_amountt", GetType(Decimal))
        dttEC.Columns.Add("ec_valoremm", GetType(Decimal))
        dttEC.Rows.Add(DBNull.Value, DBNull.Value, "", DBNull.Value, "", 0D, 50D)
        dttEC.Rows.Add(0, 0, "", DBNull.Value, "", 0D, 60D)
        dttEC.Rows.Add(5, 1, "ORD-5", New Date(2026, 10, 1), "", 1000D, 400D)
        Dim dttEC_NSO As DataTable = dttEC.Clone()
        dttEC_NSO.Rows.Add(DBNull.Value, DBNull.Value, "", DBNull.Value, "", 0D, 50D)
        dttEC_NSO.Rows.Add(0, 0, "", DBNull.Value, "", 0D, 60D)
        Dim busf = NuovaBusf(NuovoMenu())
        Dim dttOut As DataTable = Nothing
        busf.ocldHhBusF.CheckOrdiniNSO(Ditta, Nothing, dttEC, dttEC_NSO, dttOut)
        Assert.Equal(1, dttOut.Rows.Count)
        Assert.Equal(5, CInt(dttOut.Rows(0)("or_id_nso")))
        Assert.Equal(400D, CDec(dttOut.Rows(0)("mo_totale_evaso")))
    End Sub

    ' Two lines of a document linked to the same closed NSO order: the order is listed once.
    <Fact>
    Public Sub Busf_StatoOrdineNsoUnaVoltaPerOrdine()
        Esegui("INSERT INTO LANBERIA_NSO_Order (codditt, or_id_nso, or_id_sbd, or_id, or_id_stato) VALUES (@p0, 6, 1, 'ORD-6', 3)", Ditta)
        Dim dttEC As New DataTable
        dttEC.Columns.Add("xx_veltadex_id_nso", GetType(Integer))
        dttEC.Columns.Add("xx_veltadex_id_sbd", GetType(Integer))
        dttEC.Rows.Add(6, 1)
        dttEC.Rows.Add(6, 1)
        Dim busf = NuovaBusf(NuovoMenu())
        Dim dttOut As DataTable = Nothing
        busf.ocldHhBusF.CheckStatoOrdiniNSO(Ditta, dttEC, dttOut)
        Assert.Equal(1, dttOut.Rows.Count)
        Assert.Equal("ORD-6", dttOut.Rows(0)("or_id"))
    End Sub

    ' A zero-rate line with a VAT nature sub-code is stored with the nature's XML code, as its summary is.
    <Fact>
    Public Sub Busf_NaturaRigaComeRiepilogo()
        Dim menu = NuovoMenu()
        Dim busf = NuovaBusf(menu)
        Dim strXml As String = FatturaXml().Replace("<AliquotaIVA>22.00</AliquotaIVA></DettaglioLinee>", "<AliquotaIVA>0.00</AliquotaIVA><Natura>N2.2</Natura></DettaglioLinee>") _
                                           .Replace("<DatiRiepilogo><AliquotaIVA>22.00</AliquotaIVA>", "<DatiRiepilogo><AliquotaIVA>0.00</AliquotaIVA><Natura>N2.2</Natura>")
        Dim strInner As String = ""
        Dim obj = busf.ByteArrayToObject(GetType(FattElettr_1_2_1.FatturaElettronicaType), busf.GetUTF8ByteArray(strXml), strInner)
        Dim nId As Integer = CInt(Esegui("SELECT dbo.Fnc_LANBERIA_Get_New_DatiGenerali()").Rows(0)(0))
        Dim strErr As String = ""
        Assert.True(busf.ocldHhBusF.Insert_FE_XML(obj, nId, "A", 0, strErr), strErr & Log(menu))
        Assert.Equal("N2.2", Esegui("SELECT Natura FROM LANBERIA_FE_DatiRiepilogo WHERE ID_DatiGenerali = @p0", nId).Rows(0)(0))
        Assert.Equal("N2.2", Esegui("SELECT Natura FROM LANBERIA_FE_DettLinee WHERE ID_DatiGenerali = @p0", nId).Rows(0)(0))
    End Sub

    ' A received invoice whose line has no withholding or transfer type and whose summary has no VAT chargeability: none of
    ' the three is stored, rather than the first value of its list (SI, SC, D).
    <Fact>
    Public Sub Busf_ImportaSenzaRitenutaTipoCessioneEsigibilita()
        Dim menu = NuovoMenu()
        Dim busf = NuovaBusf(menu)
        Dim strInner As String = "", strErr As String = ""
        Dim obj = busf.ByteArrayToObject(GetType(FattElettr_1_2_1.FatturaElettronicaType), busf.GetUTF8ByteArray(FatturaXml().Replace("<EsigibilitaIVA>I</EsigibilitaIVA>", "")), strInner)
        Dim nId As Integer = CInt(Esegui("SELECT dbo.Fnc_LANBERIA_Get_New_DatiGenerali()").Rows(0)(0))
        Assert.True(busf.ocldHhBusF.Insert_FE_XML(obj, nId, "A", 0, strErr), strErr & Log(menu))
        Dim linea As DataRow = Esegui("SELECT Ritenuta, TipoCessionePrestazione FROM LANBERIA_FE_DettLinee WHERE ID_DatiGenerali = @p0", nId).Rows(0)
        Assert.Equal({True, True}, {linea.IsNull("Ritenuta"), linea.IsNull("TipoCessionePrestazione")})
        Assert.Equal(DBNull.Value, Esegui("SELECT EsigibilitaIVA FROM LANBERIA_FE_DatiRiepilogo WHERE ID_DatiGenerali = @p0", nId).Rows(0)(0))
    End Sub

    Private Shared Function FatturaXml() As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" &
            "<p:FatturaElettronica versione=""FPR12"" xmlns:p=""http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2"">" &
            "<FatturaElettronicaHeader><DatiTrasmissione><IdTrasmittente><IdPaese>IT</IdPaese><IdCodice>05550550550</IdCodice></IdTrasmittente>" &
            "<ProgressivoInvio>00A77</ProgressivoInvio><FormatoTrasmissione>FPR12</FormatoTrasmissione><CodiceDestinatario>0000000</CodiceDestinatario></DatiTrasmissione>" &
            "<CedentePrestatore><DatiAnagrafici><IdFiscaleIVA><IdPaese>IT</IdPaese><IdCodice>05550550550</IdCodice></IdFiscaleIVA><Anagrafica><Denominazione>FORNITORE SRL</Denominazione></Anagrafica><RegimeFiscale>RF01</RegimeFiscale></DatiAnagrafici>" &
            "<Sede><Indirizzo>VIA ROMA 1</Indirizzo><CAP>20100</CAP><Comune>MILANO</Comune><Nazione>IT</Nazione></Sede></CedentePrestatore>" &
            "<CessionarioCommittente><DatiAnagrafici><IdFiscaleIVA><IdPaese>IT</IdPaese><IdCodice>01234567890</IdCodice></IdFiscaleIVA><Anagrafica><Denominazione>DEMO SPA</Denominazione></Anagrafica></DatiAnagrafici>" &
            "<Sede><Indirizzo>VIA VERDI 2</Indirizzo><CAP>10100</CAP><Comune>TORINO</Comune><Nazione>IT</Nazione></Sede></CessionarioCommittente></FatturaElettronicaHeader>" &
            "<FatturaElettronicaBody><DatiGenerali><DatiGeneraliDocumento><TipoDocumento>TD01</TipoDocumento><Divisa>EUR</Divisa><Data>2026-11-20</Data><Numero>A77</Numero><ImportoTotaleDocumento>122.00</ImportoTotaleDocumento></DatiGeneraliDocumento></DatiGenerali>" &
            "<DatiBeniServizi><DettaglioLinee><NumeroLinea>1</NumeroLinea><Descrizione>CONSULENZA</Descrizione><PrezzoUnitario>100.00</PrezzoUnitario><PrezzoTotale>100.00</PrezzoTotale><AliquotaIVA>22.00</AliquotaIVA></DettaglioLinee>" &
            "<DatiRiepilogo><AliquotaIVA>22.00</AliquotaIVA><ImponibileImporto>100.00</ImponibileImporto><Imposta>22.00</Imposta><EsigibilitaIVA>I</EsigibilitaIVA></DatiRiepilogo></DatiBeniServizi></FatturaElettronicaBody>" &
            "</p:FatturaElettronica>"
    End Function

End Class

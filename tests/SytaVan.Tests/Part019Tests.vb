''' <summary>
''' 019: the received e-invoice console (FRMQQFAEP, BNQQFAEP, entity BEQQFAEP, data BDQQFAEP) through its form and
''' entity as the host opens them. The form's Load stops at the e-invoice module's licence check (it stays): the
''' tests run the form's code from behind it (InitControls, the state lists, then the user's actions).
''' </summary>
Public Class Part019Tests

    Friend Shared Function ApriConsolle(ByVal menu As CLE__MENU, Optional ByVal par As CLE__CLDP = Nothing) As FRMQQFAEP
        Dim frm As New FRMQQFAEP
        Assert.True(frm.Init(menu, par, Ditta))
        frm.InitControls()
        Dim dtt As DataTable = Nothing
        frm.GetDataTableStatiContabili("(qualsiasi)", "", dtt)
        frm.cmbFiltroStatoContabile.DataSource = dtt
        frm.cmbFiltroStatoContabile.ValueMember = "cod"
        frm.cmbFiltroStatoContabile.DisplayMember = "val"
        frm.cmbFiltroStatoContabile.SelectedIndex = 0
        frm.edAnno.Text = "0"
        frm.cmbStato.SelectedIndex = 0
        frm.cmbRegPN.SelectedIndex = 0
        Return frm
    End Function

    Private Shared Sub NuovaFattura(ByVal strNome As String, ByVal strIdSdi As String, ByVal nConto As Integer, ByVal strStato As String)
        Esegui("INSERT INTO LANBERIA_FEPA_Fatture (codditt, ie_nome_fattura, ie_id_sdi, ie_piva, ie_ragSoc, ie_contoBus, ie_tipoDoc, ie_tipoDocBus, ie_numDoc, ie_dataDoc, ie_totale, ie_dataScarico, ie_stato, ie_file_name, ie_versTracciato) " &
               "VALUES (@p0, @p1, @p2, '01234567890', 'FORNITORE ' + @p1, @p3, 'TD01', 'F', @p1, '2026-11-20', 122, '2026-11-25', @p4, @p1 + '.xml', 'FPR12')", Ditta, strNome, strIdSdi, nConto, strStato)
    End Sub

    ' The console's job: filter the received invoices by supplier account, edit a row, save it.
    <Fact>
    Public Sub Faep_FiltraModificaSalva()
        NuovaFattura("IT01234567890_A0001", "9001", 1001, " ")
        NuovaFattura("IT01234567890_A0002", "9002", 1002, " ")
        Dim menu = NuovoMenu()
        Dim frm = ApriConsolle(menu)
        frm.edDaConto.Text = "1002"
        frm.edAConto.Text = "1002"
        frm.cmdRicerca_Click(frm, EventArgs.Empty)
        Dim dtt = frm.dsFaep.Tables("LANBERIA_FEPA_Fatture")
        Assert.Equal({"IT01234567890_A0002"}, dtt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ie_nome_fattura"))).ToArray)
        dtt.Rows(0)("ie_noteManuali") = "verificata con il fornitore"
        frm.tlbSalvaRiga_ItemClick(frm, Nothing)
        Assert.Equal("verificata con il fornitore", CStr(Esegui("SELECT ie_noteManuali FROM LANBERIA_FEPA_Fatture WHERE ie_nome_fattura = 'IT01234567890_A0002'").Rows(0)(0)))
        Assert.True(IsDBNull(Esegui("SELECT ie_noteManuali FROM LANBERIA_FEPA_Fatture WHERE ie_nome_fattura = 'IT01234567890_A0001'").Rows(0)(0)))
        frm.Dispose()
    End Sub

    ' Only a public-administration company may refuse a received invoice: the state "R" is put back.
    <Fact>
    Public Sub Faep_StatoRifiutatoSoloPerPA()
        NuovaFattura("IT01234567890_B0001", "9101", 1003, " ")
        Dim menu = NuovoMenu()
        Dim frm = ApriConsolle(menu)
        frm.edDaConto.Text = "1003"
        frm.edAConto.Text = "1003"
        frm.cmdRicerca_Click(frm, EventArgs.Empty)
        Dim dtt = frm.dsFaep.Tables("LANBERIA_FEPA_Fatture")
        dtt.Rows(0)("ie_stato") = "R"
        Assert.Equal(" ", CStr(dtt.Rows(0)("ie_stato")))
        Assert.Contains("Non è possibile impostare lo stato Rifiutato", Log(menu))
        frm.Dispose()
    End Sub

    ' Selection mode (opened by another program with its parameters): the chosen invoice goes back to the caller,
    ' which must have a supplier account and a document type.
    <Fact>
    Public Sub Faep_SelezioneRestituisceFattura()
        NuovaFattura("IT01234567890_C0001", "9201", 1005, "A")
        Dim menu = NuovoMenu()
        Dim par As New CLE__CLDP With {.strParam = CLEHHBUSF.enumFattElettrPassZoomFrom.OrdFrn.ToString}
        Dim frm = ApriConsolle(menu, par)
        frm.edDaConto.Text = "1005"
        frm.edAConto.Text = "1005"
        frm.cmdRicerca_Click(frm, EventArgs.Empty)
        frm.cmdConferma_Click(frm, EventArgs.Empty)
        Assert.True(par.bPar1)
        Assert.Equal("IT01234567890_C0001", CStr(CType(par.ctlPar1, DataRow)("ie_nome_fattura")))
    End Sub

    ' Manual import of a received invoice file (what the console does after its file dialog): an invoice addressed
    ' to another VAT number than the company's is refused, logged and not stored.
    <Fact>
    Public Sub Faep_ImportManuale_DestinatarioDiversoRifiutato()
        Esegui("DELETE FROM tabanaz WHERE codditt = @p0; INSERT INTO tabanaz (codditt, tb_azrags, tb_azpiva) VALUES (@p0, 'DEMO SPA', '01234567890')", Ditta)
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "p019_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(strDir)
        Dim strFile As String = IO.Path.Combine(strDir, "IT05550550550_00A01.xml")
        IO.File.WriteAllText(strFile, FatturaXml("99999999999"))
        Dim menu = NuovoMenu()
        Dim frm = ApriConsolle(menu)
        Dim strWarning As String = "", strErr As String = ""
        Assert.True(frm.oCleFaep.EsecuzioneManuale({strFile}, New Date(2026, 12, 1), strWarning, strErr), strErr)
        Assert.Contains("è diversa quella della ditta corrente", strWarning)
        Assert.Contains("IMPORTATI 0 DOCUMENTI", strWarning)
        Assert.Equal(0, Esegui("SELECT * FROM LANBERIA_FEPA_Fatture WHERE ie_nome_fattura LIKE 'IT05550550550_00A01%'").Rows.Count)
        Assert.Equal(1, Esegui("SELECT * FROM LANBERIA_FEPA_Log WHERE lg_nome_fattura = 'IT05550550550_00A01'").Rows.Count)
        frm.Dispose()
    End Sub

    ' The console's opening check, then the manual import of a received invoice with the optional sections (reason,
    ' withholding, pension fund, discount, order / contract / receipt references with their lines, transport, article
    ' code and other data on a line). By hand it
    ' stores the body, stops at the archiving (the Business File integration module's check) and its clean-up removes
    ' what it stored. Behind that check each section is stored, the posting procedures run (a registration of the same
    ' document already in the ERP gets linked) and the console lists the invoice; the step of Elimina behind the archive
    ' module's check empties the tables.
    <Fact>
    Public Sub Faep_ImportManuale_SezioniFacoltative()
        DittaEFornitore()
        Dim menu = NuovoMenu()
        Dim frm = ApriConsolle(menu)
        ' The opening's check of the suite's data: the company has no e-invoice parameters.
        Dim bBlocca As Boolean, strMsg As String = ""
        Assert.False(frm.oCleFaep.VerificaFEPassive(bBlocca, strMsg))
        Assert.Contains("Parametri della fatturazione elettronica assenti", strMsg)
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "p019_" & Guid.NewGuid.ToString("N"), "IT05550550550_00B01.xml")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strFile))
        IO.File.WriteAllText(strFile, FatturaXml("01234567890", True))
        Dim strWarning As String = "", strErr As String = ""
        Assert.True(frm.oCleFaep.EsecuzioneManuale({strFile}, New Date(2026, 12, 1), strWarning, strErr), strErr)
        Assert.Contains("IMPORTATI 0 DOCUMENTI", strWarning)
        Assert.Contains("Modulo integrazione con Business non presente", Log(menu))
        Assert.Equal(0, Esegui("SELECT * FROM LANBERIA_FE_DatiGenerali").Rows.Count)
        Assert.DoesNotContain("Invalid", CStr(Esegui("SELECT lg_descrizione FROM LANBERIA_FEPA_Log").Rows(0)(0)))
        Dim nId As Integer = ImportaFattura(frm, "IT05550550550_00B01")
        For Each t In {"DatiGenerali_Ritenuta", "DatiCassaPrev", "ScontoMaggTesta", "Causali", "DatiOrdineAcq", "RifNuLinOrdAcq", "DatiContratto", "RifNuLinContr",
                       "DatiRicezione", "RifNuLinDatiRic", "DatiTrasporto", "CodiceArticolo", "AltriDatiGest", "ScontoMaggRighe"}
            Assert.True(Esegui("SELECT * FROM LANBERIA_FE_" & t & " WHERE ID_DatiGenerali = @p0", nId).Rows.Count = 1, t)
        Next
        Assert.Equal(4D, CDec(Esegui("SELECT AlCassa FROM LANBERIA_FE_DatiCassaPrev WHERE ID_DatiGenerali = @p0", nId).Rows(0)(0)))
        Assert.Equal(41, CInt(Esegui("SELECT ie_numreg FROM LANBERIA_FEPA_Fatture WHERE ie_nome_fattura = 'IT05550550550_00B01'").Rows(0)(0)))
        frm.edDaConto.Text = "20030001"
        frm.edAConto.Text = "20030001"
        frm.cmdRicerca_Click(frm, EventArgs.Empty)
        Assert.Equal({"IT05550550550_00B01"}, frm.dsFaep.Tables("LANBERIA_FEPA_Fatture").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ie_nome_fattura"))).ToArray)
        Assert.True(frm.oCleFaep.oCldFaep.CancellazioneFatturaInBusiness(nId, strErr), strErr)
        For Each t In {"DatiGenerali", "DatiGenerali_Ritenuta", "Causali", "RifNuLinContr", "DatiTrasporto", "CodiceArticolo", "AltriDatiGest", "DettLinee"}
            Assert.True(Esegui("SELECT * FROM LANBERIA_FE_" & t & " WHERE ID_DatiGenerali = @p0", nId).Rows.Count = 0, t)
        Next
        frm.Dispose()
    End Sub

    ' Saving a row whose operator is not assigned leaves the column empty (NULL), not the text 'Null'.
    <Fact>
    Public Sub Faep_SalvaRiga_OperatoreNonAssegnatoNull()
        NuovaFattura("IT01234567890_D0001", "9401", 1006, " ")
        Dim frm = ApriConsolle(NuovoMenu())
        frm.edDaConto.Text = "1006"
        frm.edAConto.Text = "1006"
        frm.cmdRicerca_Click(frm, EventArgs.Empty)
        frm.dsFaep.Tables("LANBERIA_FEPA_Fatture").Rows(0)("ie_noteManuali") = "da verificare"
        frm.tlbSalvaRiga_ItemClick(frm, Nothing)
        Assert.True(IsDBNull(Esegui("SELECT ie_operatoreAssegnato FROM LANBERIA_FEPA_Fatture WHERE ie_nome_fattura = 'IT01234567890_D0001'").Rows(0)(0)))
        frm.Dispose()
    End Sub

    ' A foreign VAT number stored in upper case matches the invoice's: the supplier account is kept.
    <Fact>
    Public Sub Faep_PartitaIvaEsteraMaiuscolaTieneIlConto()
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo, an_pariva) VALUES (@p0, 20030002, 'LIEFERANT GMBH', 'F', 'ATU12345678')", Ditta)
        Dim frm = ApriConsolle(NuovoMenu())
        Assert.Equal(20030002, frm.oCleFaep.oCldFaep.GetchekPartitaIva(Ditta, "ATU12345678", 20030002))
        frm.Dispose()
    End Sub

    ' Archiva's import of a file with an upper-case extension and no metadata file: the file is skipped with a
    ' warning, and the folder it came from (no backup folder set) stays with the file in it. The name recovered from
    ' a masked upper-case name loses the mask, not the extension.
    <Fact>
    Public Sub Faep_Archiva_EstensioneMaiuscolaCartellaOrigineResta()
        Dim strFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "p019_" & Guid.NewGuid.ToString("N"), "IT05550550550_00C01.XML")
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(strFile))
        IO.File.WriteAllText(strFile, FatturaXml("01234567890"))
        Dim frm = ApriConsolle(NuovoMenu())
        Dim strWarning As String = "", strErr As String = "", strNome As String = Nothing
        Assert.True(frm.oCleFaep.EsecuzioneManualeArchiva({strFile}, strWarning, True, True, "", "", "", "", "", "", strErr), strErr)
        Assert.Contains("non è stato trovato", strWarning)
        Assert.True(IO.File.Exists(strFile))
        Assert.True(frm.oCleFaep.UnmaskedNomeFileLast("IT05550550550_00C01123456.XML.P7M", strNome, strErr), strErr)
        Assert.Equal("IT05550550550_00C01.xml.p7m", strNome)
        frm.Dispose()
    End Sub

    ' The DocEasy import's duplicates check with no folder for its log ends with that folder's error, not a null one.
    <Fact>
    Public Sub Faep_NormalizzaDuplicati_CartellaLogMancante()
        Dim menu = NuovoMenu()
        Dim frm = ApriConsolle(menu)
        menu.App.AscDir = IO.Path.Combine(IO.Path.GetTempPath(), "p019_" & Guid.NewGuid.ToString("N"))
        Assert.Throws(Of IO.DirectoryNotFoundException)(Sub() frm.oCleFaep.NormalizzaDuplicati(New List(Of DocumentoPassivoApiModel)))
        frm.Dispose()
    End Sub

    ' The manual import by hand (its folder set): once done, the wait cursor and the "import in progress" label are gone.
    <Fact>
    Public Sub Faep_ImportaFEPassiveManuale_RipristinaCursoreEStato()
        Esegui("INSERT INTO REGPROP (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_idut, rp_idaz, rp_valprop) VALUES ('BNQQFAEP', 'OPZIONI', '.', 'PathImportFE_Manuale', '', '', @p0)", IO.Path.GetTempPath())
        Dim menu = NuovoMenu()
        Dim frm = ApriConsolle(menu)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub() Application.OpenForms.OfType(Of Form).Where(Function(f) f.Modal).ToList.ForEach(Sub(f) f.Close())
        menu.App.Batch = False
        t.Start()
        frm.ImportaFEPassive_Manuale()
        t.Stop()
        Assert.Equal(Cursors.Default, frm.Cursor)
        Assert.Equal("", frm.lblStato.Text)
        frm.Dispose()
    End Sub

    ' The scheduled import of its folder (one invoice in it) reports a run that went through as done.
    <Fact>
    Public Sub Faep_EsecuzioneSchedulata_RiuscitaRestituisceTrue()
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "p019_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(strDir)
        IO.File.WriteAllText(IO.Path.Combine(strDir, "IT05550550550_00D01.xml"), FatturaXml("99999999999"))
        Esegui("INSERT INTO REGPROP (rp_liv1, rp_liv2, rp_liv3, rp_nomprop, rp_idut, rp_idaz, rp_valprop) VALUES ('BNQQFAEP', 'OPZIONI', '.', 'LANBERIA_FE_PASS_CartellaDaImportare', '', '', @p0)", strDir)
        Dim frm = ApriConsolle(NuovoMenu())
        Assert.True(frm.oCleFaep.EsecuzioneSchedulata())
        frm.Dispose()
    End Sub

    ' The journal entry's checks for a competence year that has no row in the year table: the entry is not opened. The
    ' company's double-year status (tb_azdoppes, which the stand-in's tabanaz lacks) is set to 'N'.
    <Fact>
    Public Sub Faep_CheckParamPrinot_EsercizioSenzaRigaNonProsegue()
        Esegui("ALTER TABLE tabanaz ADD tb_azdoppes varchar(1) NOT NULL DEFAULT 'N'")
        Esegui("UPDATE tabanaz SET tb_escomp = 2026 WHERE codditt = @p0", Ditta)
        Dim frm = ApriConsolle(NuovoMenu())
        Dim bProsegui As Boolean
        frm.CheckParamBeforeOpenPrinot(New Date(2026, 12, 1), "C", 0, New Date(2026, 12, 1), New Date(2026, 11, 20), bProsegui)
        Assert.False(bProsegui)
        frm.Dispose()
    End Sub

    ' The company and the supplier 20030001, with a registration of its document 77 already in the ERP.
    Friend Shared Sub DittaEFornitore()
        Esegui("DELETE FROM tabanaz WHERE codditt = @p0; INSERT INTO tabanaz (codditt, tb_azrags, tb_azpiva) VALUES (@p0, 'DEMO SPA', '01234567890')", Ditta)
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo, an_pariva) VALUES (@p0, 20030001, 'FORNITORE SRL', 'F', '05550550550')", Ditta)
        Esegui("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_conto, pn_contocf, pn_numdoc, pn_datdocu) VALUES (@p0, '2026-11-22', 41, 1, 20030001, 20030001, 77, '2026-11-20')", Ditta)
    End Sub

    ' The received invoice strNome of supplier 20030001 with the optional sections (document 77, its line, article
    ' ART01, refers to the supplier's order 5), imported as the console's AnalizzaFatture does behind the archiving's
    ' check: the body stored, the console row written, the posting procedures run. Gives the general-data id.
    Friend Shared Function ImportaFattura(ByVal frm As FRMQQFAEP, ByVal strNome As String) As Integer
        Dim obj As Object = Nothing, strErr As String = "", nId As Integer
        Dim busf = frm.oCleFaep.ocleBusf
        Assert.True(busf.FattElettr_GetObjFattElettrStreamXml(Lanveren.BusinessObject.Utilities.Utility.ClsVersione.VersioneFatturaElettronica.Versione_1_2_1, busf.GetUTF8ByteArray(FatturaXml("01234567890", True)), obj, strErr), strErr)
        Assert.True(busf.InsertXML_Acquisto(CType(obj, FattElettr_1_2_1.FatturaElettronicaType), 0, nId, strErr), strErr)
        NuovaFattura(strNome, "9301", 20030001, "A")
        Esegui("UPDATE LANBERIA_FEPA_Fatture SET ie_Id_DatiGenerali = @p0, ie_numDocBus = 77 WHERE ie_nome_fattura = @p1", nId, strNome)
        Assert.True(frm.oCleFaep.oCldFaep.CallSpRegistrazionePrimaNota(strNome, "9301", strErr), strErr)
        Assert.True(frm.oCleFaep.oCldFaep.CallSpPer(strNome, "9301", strErr), strErr)
        Return nId
    End Function

    Private Shared Function FatturaXml(ByVal strPivaDestinatario As String, Optional ByVal bSezioni As Boolean = False) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" &
            "<p:FatturaElettronica versione=""FPR12"" xmlns:p=""http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2"">" &
            "<FatturaElettronicaHeader><DatiTrasmissione><IdTrasmittente><IdPaese>IT</IdPaese><IdCodice>05550550550</IdCodice></IdTrasmittente>" &
            "<ProgressivoInvio>00A01</ProgressivoInvio><FormatoTrasmissione>FPR12</FormatoTrasmissione><CodiceDestinatario>0000000</CodiceDestinatario></DatiTrasmissione>" &
            "<CedentePrestatore><DatiAnagrafici><IdFiscaleIVA><IdPaese>IT</IdPaese><IdCodice>05550550550</IdCodice></IdFiscaleIVA><Anagrafica><Denominazione>FORNITORE SRL</Denominazione></Anagrafica><RegimeFiscale>RF01</RegimeFiscale></DatiAnagrafici>" &
            "<Sede><Indirizzo>VIA ROMA 1</Indirizzo><CAP>20100</CAP><Comune>MILANO</Comune><Nazione>IT</Nazione></Sede></CedentePrestatore>" &
            "<CessionarioCommittente><DatiAnagrafici><IdFiscaleIVA><IdPaese>IT</IdPaese><IdCodice>" & strPivaDestinatario & "</IdCodice></IdFiscaleIVA><Anagrafica><Denominazione>CLIENTE SPA</Denominazione></Anagrafica></DatiAnagrafici>" &
            "<Sede><Indirizzo>VIA VERDI 2</Indirizzo><CAP>10100</CAP><Comune>TORINO</Comune><Nazione>IT</Nazione></Sede></CessionarioCommittente></FatturaElettronicaHeader>" &
            "<FatturaElettronicaBody><DatiGenerali><DatiGeneraliDocumento><TipoDocumento>TD01</TipoDocumento><Divisa>EUR</Divisa><Data>2026-11-20</Data>" &
            If(bSezioni, "<Numero>77</Numero><DatiRitenuta><TipoRitenuta>RT02</TipoRitenuta><ImportoRitenuta>20.00</ImportoRitenuta><AliquotaRitenuta>20.00</AliquotaRitenuta><CausalePagamento>A</CausalePagamento></DatiRitenuta>" &
                "<DatiCassaPrevidenziale><TipoCassa>TC22</TipoCassa><AlCassa>4.00</AlCassa><ImportoContributoCassa>4.00</ImportoContributoCassa><ImponibileCassa>100.00</ImponibileCassa><AliquotaIVA>22.00</AliquotaIVA></DatiCassaPrevidenziale>" &
                "<ScontoMaggiorazione><Tipo>SC</Tipo><Percentuale>5.00</Percentuale></ScontoMaggiorazione><ImportoTotaleDocumento>122.00</ImportoTotaleDocumento><Causale>FORNITURA DI NOVEMBRE</Causale></DatiGeneraliDocumento>" &
                "<DatiOrdineAcquisto><RiferimentoNumeroLinea>1</RiferimentoNumeroLinea><IdDocumento>5</IdDocumento><Data>2026-11-10</Data></DatiOrdineAcquisto>" &
                "<DatiContratto><RiferimentoNumeroLinea>1</RiferimentoNumeroLinea><IdDocumento>C-2026</IdDocumento></DatiContratto>" &
                "<DatiRicezione><RiferimentoNumeroLinea>1</RiferimentoNumeroLinea><IdDocumento>R-9</IdDocumento></DatiRicezione>" &
                "<DatiTrasporto><MezzoTrasporto>FURGONE</MezzoTrasporto><NumeroColli>2</NumeroColli><DataInizioTrasporto>2026-11-18</DataInizioTrasporto></DatiTrasporto></DatiGenerali>",
                "<Numero>A01</Numero><ImportoTotaleDocumento>122.00</ImportoTotaleDocumento></DatiGeneraliDocumento></DatiGenerali>") &
            "<DatiBeniServizi><DettaglioLinee><NumeroLinea>1</NumeroLinea>" & If(bSezioni, "<CodiceArticolo><CodiceTipo>INTERNO</CodiceTipo><CodiceValore>ART01</CodiceValore></CodiceArticolo>", "") &
            "<Descrizione>CONSULENZA</Descrizione>" & If(bSezioni, "<Quantita>8.00</Quantita>", "") & "<PrezzoUnitario>" & If(bSezioni, "12.50", "100.00") & "</PrezzoUnitario>" & If(bSezioni, "<ScontoMaggiorazione><Tipo>SC</Tipo><Percentuale>10.00</Percentuale></ScontoMaggiorazione>", "") & "<PrezzoTotale>100.00</PrezzoTotale><AliquotaIVA>22.00</AliquotaIVA>" &
            If(bSezioni, "<AltriDatiGestionali><TipoDato>LOTTO</TipoDato><RiferimentoTesto>L-123</RiferimentoTesto></AltriDatiGestionali>", "") & "</DettaglioLinee>" &
            "<DatiRiepilogo><AliquotaIVA>22.00</AliquotaIVA><ImponibileImporto>100.00</ImponibileImporto><Imposta>22.00</Imposta><EsigibilitaIVA>I</EsigibilitaIVA></DatiRiepilogo></DatiBeniServizi></FatturaElettronicaBody>" &
            "</p:FatturaElettronica>"
    End Function

End Class

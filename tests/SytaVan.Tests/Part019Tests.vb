''' <summary>
''' 019: the received e-invoice console (FRMQQFAEP, BNQQFAEP, entity BEQQFAEP, data BDQQFAEP) through its form and
''' entity as the host opens them. The form's Load stops at the e-invoice module's licence check (it stays): the
''' tests run the form's code from behind it (InitControls, the state lists, then the user's actions).
''' </summary>
Public Class Part019Tests

    Private Shared Function ApriConsolle(ByVal menu As CLE__MENU, Optional ByVal par As CLE__CLDP = Nothing) As FRMQQFAEP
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

    Private Shared Function FatturaXml(ByVal strPivaDestinatario As String) As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" &
            "<p:FatturaElettronica versione=""FPR12"" xmlns:p=""http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2"">" &
            "<FatturaElettronicaHeader><DatiTrasmissione><IdTrasmittente><IdPaese>IT</IdPaese><IdCodice>05550550550</IdCodice></IdTrasmittente>" &
            "<ProgressivoInvio>00A01</ProgressivoInvio><FormatoTrasmissione>FPR12</FormatoTrasmissione><CodiceDestinatario>0000000</CodiceDestinatario></DatiTrasmissione>" &
            "<CedentePrestatore><DatiAnagrafici><IdFiscaleIVA><IdPaese>IT</IdPaese><IdCodice>05550550550</IdCodice></IdFiscaleIVA><Anagrafica><Denominazione>FORNITORE SRL</Denominazione></Anagrafica><RegimeFiscale>RF01</RegimeFiscale></DatiAnagrafici>" &
            "<Sede><Indirizzo>VIA ROMA 1</Indirizzo><CAP>20100</CAP><Comune>MILANO</Comune><Nazione>IT</Nazione></Sede></CedentePrestatore>" &
            "<CessionarioCommittente><DatiAnagrafici><IdFiscaleIVA><IdPaese>IT</IdPaese><IdCodice>" & strPivaDestinatario & "</IdCodice></IdFiscaleIVA><Anagrafica><Denominazione>CLIENTE SPA</Denominazione></Anagrafica></DatiAnagrafici>" &
            "<Sede><Indirizzo>VIA VERDI 2</Indirizzo><CAP>10100</CAP><Comune>TORINO</Comune><Nazione>IT</Nazione></Sede></CessionarioCommittente></FatturaElettronicaHeader>" &
            "<FatturaElettronicaBody><DatiGenerali><DatiGeneraliDocumento><TipoDocumento>TD01</TipoDocumento><Divisa>EUR</Divisa><Data>2026-11-20</Data><Numero>A01</Numero><ImportoTotaleDocumento>122.00</ImportoTotaleDocumento></DatiGeneraliDocumento></DatiGenerali>" &
            "<DatiBeniServizi><DettaglioLinee><NumeroLinea>1</NumeroLinea><Descrizione>CONSULENZA</Descrizione><PrezzoUnitario>100.00</PrezzoUnitario><PrezzoTotale>100.00</PrezzoTotale><AliquotaIVA>22.00</AliquotaIVA></DettaglioLinee>" &
            "<DatiRiepilogo><AliquotaIVA>22.00</AliquotaIVA><ImponibileImporto>100.00</ImponibileImporto><Imposta>22.00</Imposta><EsigibilitaIVA>I</EsigibilitaIVA></DatiRiepilogo></DatiBeniServizi></FatturaElettronicaBody>" &
            "</p:FatturaElettronica>"
    End Function

End Class

''' <summary>007 FRMQQFDIN: deferred invoices made from received delivery notes, beside the received e-invoice.</summary>
Public Class Part007Tests

    ' Supplier Conto with two received delivery notes (M 31: 10 x 12.50, M 32: 2 x 40) and a received e-invoice (id nId)
    ' that names the first one.
    Private Shared Sub DdtEFattura(ByVal Conto As Integer, ByVal nId As Integer, ByVal strNome As String)
        If Esegui("SELECT * FROM tabanaz WHERE codditt = @p0", Ditta).Rows.Count = 0 Then Esegui("INSERT INTO tabanaz (codditt, tb_escomp) VALUES (@p0, 2026)", Ditta)
        If Esegui("SELECT * FROM tabesco WHERE codditt = @p0 AND tb_codesco = 2026", Ditta).Rows.Count = 0 Then Esegui("INSERT INTO tabesco (codditt, tb_codesco) VALUES (@p0, 2026)", Ditta)
        If Esegui("SELECT * FROM tabciva WHERE tb_codciva = 22", Ditta).Rows.Count = 0 Then Esegui("INSERT INTO tabciva (codditt, tb_codciva, tb_desciva, tb_aliq) VALUES (@p0, 22, 'IVA 22%', 22)", Ditta)
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES (@p0, @p1, 'FORNITORE DDT', 'F')", Ditta, Conto)
        For Each d In {New Object() {nId * 10 + 1, "D-1", 10, 12.5D}, New Object() {nId * 10 + 2, "D-2", 2, 40D}}
            Esegui("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_datpar, tm_alfpar, tm_numpar) " &
                   "VALUES (@p0, 'M', 2026, ' ', @p1, @p2, '2026-11-20', '2026-11-20', 'D', @p1)", Ditta, d(0), Conto)
            Esegui("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_quant, mm_prezzo, mm_valore, mm_codiva) " &
                   "VALUES (@p0, 'M', 2026, ' ', @p1, 1, 'ART01', 'VITE', @p2, @p3, @p4, 22)", Ditta, d(0), d(2), d(3), CDec(d(2)) * CDec(d(3)))
        Next
        Esegui("INSERT INTO LANBERIA_FEPA_Fatture (codditt, ie_nome_fattura, ie_id_sdi, ie_Id_DatiGenerali, ie_ragSoc, ie_contoBus, ie_tipoDoc, ie_numDoc, ie_dataDoc) " &
               "VALUES (@p0, @p1, '5150', @p2, 'FORNITORE DDT', @p3, 'TD24', 'FD-9', '2026-11-30')", Ditta, strNome, nId, Conto)
        Esegui("INSERT INTO LANBERIA_FE_DatiGenerali (ID_DatiGenerali, TipoDocumento, Numero, ImportoTotaleDocumento) VALUES (@p0, 'TD24', 'FD-9', 152.5)", nId)
        Esegui("INSERT INTO LANBERIA_FE_DatiRiepilogo (ID_DatiGenerali, ID_DatiRiepilogo, AliquotaIVA, ImponibileImporto, Imposta) VALUES (@p0, 1, 22, 125, 27.5)", nId)
        Esegui("INSERT INTO LANBERIA_FE_DettLinee (ID_DatiGenerali, ID_DettaglioLinee, NumeroLinea, Descrizione, Quantita, PrezzoUnitario, PrezzoTotale, AliquotaIVA) VALUES (@p0, 1, 1, 'VITE', 10, 12.5, 125, 22)", nId)
        Esegui("INSERT INTO LANBERIA_FE_DatiDDT (ID_DatiGenerali, ID_DatiDDT, NumeroDDT, DataDDT) VALUES (@p0, 1, @p1, '2026-11-20')", nId, CStr(nId * 10 + 1))
        Esegui("INSERT INTO LANBERIA_FE_DatiDDT_Dett (ID_DatiGenerali, ID_DatiDDT, ID_DatiDDT_Dett, RiferimentoNumeroLinea) VALUES (@p0, 1, 1, 1)", nId)
    End Sub

    ' Opened from the host's menu (the e-invoicing module has no licence here): the received invoice is picked and
    ' loaded as the console's start does, a new deferred invoice made for its supplier, its delivery note joined and
    ' the invoice saved: testmag K with the note's line, the note marked as invoiced.
    <Fact>
    Public Sub Fdin_FatturaDifferitaDaDdt()
        Const Conto As Integer = 20020001
        DdtEFattura(Conto, 3, "IT01234567890_FDIN1.xml")
        Dim menu = NuovoMenu()
        Dim frm As FRMQQFDIN = ApriForm(menu, "FRMQQFDIN", "BNQQFDIN")
        Assert.True(frm IsNot Nothing, Log(menu))
        Dim strErr As String = ""
        Assert.True(frm.ChekSelectedFatt("IT01234567890_FDIN1.xml", "5150", Conto, Conto, strErr), strErr & Log(menu))
        Assert.True(frm.LoadFattElettrPass("IT01234567890_FDIN1.xml", "5150", strErr), strErr & Log(menu))
        Assert.Equal("31", CStr(frm.oCleFdin.dttXml_DDT_T.Rows(0)("XmlDdtElenco_NumDoc")))
        Assert.Equal(125D, CDec(frm.oCleFdin.dttXml_DDT_T.Rows(0)("XmlDdtElenco_TotDoc")))
        frm.edForn.Text = CStr(Conto)
        frm.ckContabilizza.Checked = False
        frm.tlbNuovo_ItemClick(frm, Nothing)
        Dim ddt As DataTable = frm.dttDoc
        Assert.True(ddt IsNot Nothing AndAlso ddt.Rows.Count = 2, Log(menu))
        ddt.Select("tm_numdoc = 31")(0)("xx_sel") = "S"
        frm.edTm_datpar.Text = Today.ToShortDateString
        frm.edTm_alfpar.Text = "FD"
        frm.edTm_numpar.Text = "9"
        frm.tlbSalva_ItemClick(frm, Nothing)
        Dim fatt = Esegui("SELECT * FROM testmag WHERE codditt = @p0 AND tm_tipork = 'K' AND tm_conto = @p1", Ditta, Conto)
        Assert.True(fatt.Rows.Count = 1, Log(menu))
        Assert.Equal(152.5D, CDec(fatt.Rows(0)("tm_totdoc")))
        Dim righe = Esegui("SELECT * FROM movmag WHERE codditt = @p0 AND mm_tipork = 'K' AND mm_numdoc = @p1", Ditta, fatt.Rows(0)("tm_numdoc"))
        Assert.Equal(31, CInt(righe.Rows(0)("mm_ornum")))
        Assert.Equal("K", CStr(Esegui("SELECT tm_tiporkfat FROM testmag WHERE codditt = @p0 AND tm_tipork = 'M' AND tm_numdoc = 31", Ditta).Rows(0)(0)))
        Assert.Equal("", CStr(Esegui("SELECT tm_tiporkfat FROM testmag WHERE codditt = @p0 AND tm_tipork = 'M' AND tm_numdoc = 32", Ditta).Rows(0)(0)))
    End Sub

    ' With the received document's series or number missing the save asks for confirmation, and the answer No
    ' (the default, as in batch mode) leaves the delivery notes uninvoiced.
    <Fact>
    Public Sub Fdin_RiferimentiIncompletiNonSalva()
        Const Conto As Integer = 20020002
        DdtEFattura(Conto, 4, "IT01234567890_FDIN2.xml")
        Dim menu = NuovoMenu()
        Dim frm As FRMQQFDIN = ApriForm(menu, "FRMQQFDIN", "BNQQFDIN")
        frm.edForn.Text = CStr(Conto)
        frm.ckContabilizza.Checked = False
        frm.tlbNuovo_ItemClick(frm, Nothing)
        frm.dttDoc.Select("tm_numdoc = 41")(0)("xx_sel") = "S"
        frm.edTm_datpar.Text = Today.ToShortDateString
        frm.edTm_alfpar.Text = ""
        Dim nEsito As Integer = -1
        frm.Salva(nEsito)
        Assert.Equal(0, nEsito)
        Assert.Contains("non sono completi", Log(menu))
        Assert.Equal(0, Esegui("SELECT * FROM testmag WHERE codditt = @p0 AND tm_tipork = 'K' AND tm_conto = @p1", Ditta, Conto).Rows.Count)
    End Sub

End Class

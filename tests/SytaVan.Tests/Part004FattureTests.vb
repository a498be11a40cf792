''' <summary>
''' 004, CLEHHBUSF on the journal model of received e-invoices, created as the plug-ins create it (NTSIstanziaDll(...,
''' "BNHHBUSF", "BEHHBUSF") and Init), and its generic barcode dialog FRMHHBARCODE as ImpostaBarcodeGenerico opens it.
''' </summary>
Public Class Part004FattureTests

    ' A received invoice whose VAT summary has two rows at the same rate: both go on the model's one VAT code, and the
    ' taxable total is the sum of the two rows, each counted once.
    <Fact>
    Public Sub Busf_ModelloRegistrazioneImponibileDueRiepiloghiStessaAliquota()
        If Esegui("SELECT * FROM tabanaz WHERE codditt = @p0", Ditta).Rows.Count = 0 Then
            Esegui("INSERT INTO tabanaz (codditt, tb_azrags, tb_escomp) VALUES (@p0, 'DITTA DEMO', 2026)", Ditta)
        End If
        Esegui("INSERT INTO tabcauc (codditt, tb_codcauc, tb_descauc, tb_tipreg, tb_segnoiva) VALUES (@p0, 42, 'FATTURA ACQUISTO', 'A', 'A')", Ditta)
        Esegui("INSERT INTO tabciva (codditt, tb_codciva, tb_desciva, tb_aliq) VALUES (@p0, 42, 'IVA 22%', 22)", Ditta)
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES (@p0, 40020001, 'SERVIZI', 'S'), (@p0, 4201, 'FORNITORE SRL', 'F')", Ditta)
        Esegui("INSERT INTO LANBERIA_FEPA_ModelliRegistrazione (codditt, tb_codmodello, tb_descrmodello, tb_causale, tb_tipodocumento, tb_regauto, tb_tipocontrop) VALUES (@p0, 42, 'SERVIZI', 42, 'F', 'N', 2)", Ditta)
        Esegui("INSERT INTO LANBERIA_FEPA_MODELLI_IVA (codditt, mi_codmodello, mi_riga, mi_codiva, mi_aliqiva) VALUES (@p0, 42, 1, 42, 22)", Ditta)
        Esegui("INSERT INTO LANBERIA_FEPA_MODELLI_CONTROP (codditt, mc_codmodello, mc_riga, mc_codcontocontr, mc_percentuale) VALUES (@p0, 42, 1, 40020001, 100)", Ditta)
        Esegui("INSERT INTO LANBERIA_FE_DatiRiepilogo (ID_DatiGenerali, ID_DatiRiepilogo, AliquotaIVA, ImponibileImporto, Imposta, EsigibilitaIVA) VALUES (4200, 1, 22, 100, 22, 'I'), (4200, 2, 22, 200, 44, 'I')")
        Esegui("INSERT INTO LANBERIA_FEPA_Fatture (codditt, ie_nome_fattura, ie_id_sdi, ie_contoBus, ie_tipoDoc, ie_tipoDocBus, ie_numDoc, ie_dataDoc, ie_totale, ie_id_DatiGenerali) " &
               "VALUES (@p0, 'IT05550550550_00M42', '4242', 4201, 'TD01', 'F', 'M42', '2026-11-20', 366, 4200)", Ditta)
        Dim dr As DataRow = Esegui("SELECT * FROM LANBERIA_FEPA_Fatture WHERE ie_nome_fattura = 'IT05550550550_00M42'").Rows(0)
        Dim menu = NuovoMenu()
        Dim busf = Part004Tests.NuovaBusf(menu)
        Dim modello As FAEP_ModelloRegistrazionePrimaNota = Nothing, strErr As String = ""
        Assert.True(busf.PrimaNota_CompilaModelloRegistrazione(42, New Date(2026, 11, 25), False, dr, modello, strErr), strErr & Log(menu))
        Assert.Equal(300D, modello.TotaleImponibile)
    End Sub

    ' A received invoice paid with code 5 (one instalment at 90 days) while the Art. 62 30-day list holds 15 only: the due
    ' date is not capped at the month end plus 30 days.
    <Fact>
    Public Sub Modello_ScadenzaCodiceFuoriElencoArt62()
        Dim dttPaga As New DataTable
        For Each c As String In {"tb_codpaga", "tb_tippaga", "tb_codstpg", "tb_numrate", "tb_gioiniz", "tb_gioperi", "tb_prirata", "tb_decpaga", "tb_giofiss", "tb_mesees1",
                                 "tb_mesees2", "tb_shiftm", "tb_gioiniz2", "tb_flcondp", "an_prefiban", "an_cin", "an_abi", "an_cab", "an_rifriba", "an_banc1", "an_banc2"}
            dttPaga.Columns.Add(c)
        Next
        dttPaga.Rows.Add(5, 1, 0, 1, 90, 0, 0, 1, 0, 0, 0, "N", 0, "N")
        Dim modello As New FAEP_ModelloRegistrazionePrimaNota With {.DataDocumento = New Date(2026, 1, 10), .TotaleDocumento = 122D, .CodPagaArt62_30GG = "15", .CodPagaArt62_60GG = ""}
        modello.CalcolaScadenze(dttPaga)
        Assert.Equal(New Date(2026, 4, 10), modello.Scadenze.Single.Data)
    End Sub

    ' A generic barcode typed with leading zeros is padded to nine digits after the prefix, as one typed without them.
    <Fact>
    Public Sub FrmBarcode_ZeriInizialiNoveCifre()
        Dim menu = NuovoMenu()
        Dim par As New CLE__CLDP With {.strPar1 = "", .strPar2 = "", .strPar3 = "", .strPar4 = ""}
        Dim frm As New FRMHHBARCODE
        Assert.True(frm.Init(menu, par, Ditta), Log(menu))
        frm.Show()
        Application.DoEvents()
        frm.edBarcode1.Text = "00042"
        frm.Conferma()
        Assert.Equal("NTSP#000000042", par.strPar1)
    End Sub

End Class

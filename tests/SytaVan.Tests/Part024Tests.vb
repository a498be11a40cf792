''' <summary>024 FRMQQFEIM: immediate invoices made from a received e-invoice, as 019's console opens the form.</summary>
Public Class Part024Tests

    Private Const Conto As Integer = 20010001

    ' A received invoice of 125.00 + VAT referring to the supplier's order 5 (one line of 10 x 12.50).
    Private Shared Sub FatturaRicevuta(ByVal strNome As String, ByVal dTotale As Decimal)
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES (@p0, @p1, 'FORNITORE SPA', 'F')", Ditta, Conto)
        Esegui("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_flevas, td_datord) VALUES (@p0, 'O', 2026, ' ', 5, @p1, 'N', '2026-11-10')", Ditta, Conto)
        Esegui("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_quant, mo_prezzo, mo_flevas, mo_codiva) " &
               "VALUES (@p0, 'O', 2026, ' ', 5, 1, 'ART01', 'VITE M4', 10, 12.5, 'N', 22)", Ditta)
        Esegui("INSERT INTO LANBERIA_FEPA_Fatture (codditt, ie_nome_fattura, ie_id_sdi, ie_Id_DatiGenerali, ie_ragSoc, ie_contoBus, ie_tipoDoc, ie_numDoc, ie_dataDoc, ie_totale) " &
               "VALUES (@p0, @p1, '4711', 7, 'FORNITORE SPA', @p2, 'TD01', 'F-88', '2026-12-01', @p3)", Ditta, strNome, Conto, dTotale)
        Esegui("INSERT INTO LANBERIA_FE_Header (ID_DatiGenerali) VALUES (7)")
        Esegui("INSERT INTO LANBERIA_FE_DatiGenerali (ID_DatiGenerali, TipoDocumento, Numero, Data, ImportoTotaleDocumento) VALUES (7, 'TD01', 'F-88', '2026-12-01', @p0)", dTotale)
        Esegui("INSERT INTO LANBERIA_FE_DatiRiepilogo (ID_DatiGenerali, ID_DatiRiepilogo, AliquotaIVA, ImponibileImporto, Imposta) VALUES (7, 1, 22, 125, 27.5)")
        Esegui("INSERT INTO LANBERIA_FE_DettLinee (ID_DatiGenerali, ID_DettaglioLinee, NumeroLinea, Descrizione, Quantita, PrezzoUnitario, PrezzoTotale, AliquotaIVA) VALUES (7, 1, 1, 'VITE M4', 10, 12.5, 125, 22)")
        Esegui("INSERT INTO LANBERIA_FE_DatiOrdineAcq (ID_DatiGenerali, ID_DatiOrdineAcquisto, IdDocumento, Data) VALUES (7, 1, '5', '2026-11-10')")
        Esegui("INSERT INTO LANBERIA_FE_RifNuLinOrdAcq (ID_DatiGenerali, ID_DatiOrdineAcquisto, RiferimentoNumeroLinea) VALUES (7, 1, 1)")
    End Sub

    <Fact>
    Public Sub Feim_FatturaImmediataSalvataDaFatturaRicevuta()
        FatturaRicevuta("IT01234567890_FEIM1.xml", 152.5D)
        Dim menu = NuovoMenu()
        Dim par As New CLE__CLDP With {.strPar1 = "BNQQFAEP", .strParam = "APRI;IT01234567890_FEIM1.xml;4711;" & Conto}
        Dim frm As FRMQQFEIM = ApriForm(menu, "FRMQQFEIM", "BNQQFEIM", par)
        Assert.True(frm IsNot Nothing, Log(menu))
        Assert.Equal("IT01234567890_FEIM1.xml", frm.oCleFEIM.NomeFattElettrPassiva_qq)
        Assert.Equal(CStr(Conto), frm.edForn.Text)
        frm.ckContabilizza.Checked = False
        frm.tlbNuovo_ItemClick(frm, Nothing)
        Dim righe = frm.dsHlmo.Tables("MOVORD")
        Assert.Equal(1, righe.Rows.Count)
        righe.Rows(0)("xx_seleziona") = "S"
        frm.tlbSalva_ItemClick(frm, Nothing)
        Dim testa = Esegui("SELECT * FROM testmag WHERE codditt = @p0 AND tm_tipork = 'L'", Ditta)
        Assert.True(testa.Rows.Count = 1, Log(menu))
        Assert.Equal(Conto, CInt(testa.Rows(0)("tm_conto")))
        Dim corpo = Esegui("SELECT * FROM movmag WHERE codditt = @p0 AND mm_tipork = 'L'", Ditta)
        Assert.Equal("ART01", CStr(corpo.Rows(0)("mm_codart")))
        Assert.Equal(5, CInt(corpo.Rows(0)("mm_ornum")))
        Assert.Equal(125D, CDec(corpo.Rows(0)("mm_valore")))
    End Sub

End Class

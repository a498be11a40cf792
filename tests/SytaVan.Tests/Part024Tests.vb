''' <summary>024 FRMQQFEIM: immediate invoices made from a received e-invoice, as 019's console opens the form.</summary>
Public Class Part024Tests

    ' A received invoice (id nId) of 125.00 + VAT from supplier Conto referring to the supplier's order nId (one line of 10 x 12.50).
    Private Shared Sub FatturaRicevuta(ByVal strNome As String, ByVal dTotale As Decimal, ByVal Conto As Integer, ByVal nId As Integer)
        If Esegui("SELECT * FROM artico WHERE codditt = @p0 AND ar_codart = 'ART01'", Ditta).Rows.Count = 0 Then
            Esegui("INSERT INTO artico (codditt, ar_codart, ar_descr) VALUES (@p0, 'ART01', 'BULLONE M4')", Ditta)
        End If
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES (@p0, @p1, 'FORNITORE SPA', 'F')", Ditta, Conto)
        Esegui("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_flevas, td_datord) VALUES (@p0, 'O', 2026, ' ', @p2, @p1, 'N', '2026-11-10')", Ditta, Conto, nId)
        Esegui("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_quant, mo_prezzo, mo_flevas, mo_codiva) " &
               "VALUES (@p0, 'O', 2026, ' ', @p1, 1, 'ART01', 'VITE M4', 10, 12.5, 'N', 22)", Ditta, nId)
        Esegui("INSERT INTO LANBERIA_FEPA_Fatture (codditt, ie_nome_fattura, ie_id_sdi, ie_Id_DatiGenerali, ie_ragSoc, ie_contoBus, ie_tipoDoc, ie_numDoc, ie_dataDoc, ie_totale) " &
               "VALUES (@p0, @p1, '4711', @p4, 'FORNITORE SPA', @p2, 'TD01', 'F-88', '2026-12-01', @p3)", Ditta, strNome, Conto, dTotale, nId)
        Esegui("INSERT INTO LANBERIA_FE_Header (ID_DatiGenerali) VALUES (@p0)", nId)
        Esegui("INSERT INTO LANBERIA_FE_DatiGenerali (ID_DatiGenerali, TipoDocumento, Numero, Data, ImportoTotaleDocumento) VALUES (@p1, 'TD01', 'F-88', '2026-12-01', @p0)", dTotale, nId)
        Esegui("INSERT INTO LANBERIA_FE_DatiRiepilogo (ID_DatiGenerali, ID_DatiRiepilogo, AliquotaIVA, ImponibileImporto, Imposta) VALUES (@p0, 1, 22, 125, 27.5)", nId)
        Esegui("INSERT INTO LANBERIA_FE_DettLinee (ID_DatiGenerali, ID_DettaglioLinee, NumeroLinea, Descrizione, Quantita, PrezzoUnitario, PrezzoTotale, AliquotaIVA) VALUES (@p0, 1, 1, 'VITE M4', 10, 12.5, 125, 22)", nId)
        Esegui("INSERT INTO LANBERIA_FE_DatiOrdineAcq (ID_DatiGenerali, ID_DatiOrdineAcquisto, IdDocumento, Data) VALUES (@p0, 1, '5', '2026-11-10')", nId)
        Esegui("INSERT INTO LANBERIA_FE_RifNuLinOrdAcq (ID_DatiGenerali, ID_DatiOrdineAcquisto, RiferimentoNumeroLinea) VALUES (@p0, 1, 1)", nId)
    End Sub

    ' Opened as the launcher opens it; the received invoice strNome is loaded as the console or the XML zoom load the one
    ' chosen (both behind the integration licence); Nuovo lists the supplier's open orders, those the invoice refers to
    ' ticked, and one of their lines is ticked in the list.
    Private Shared Function NuovaFattura(ByVal menu As CLE__MENU, ByVal Conto As Integer, ByVal strNome As String) As FRMQQFEIM
        Dim frm As FRMQQFEIM = ApriForm(menu, "FRMQQFEIM", "BNQQFEIM")
        Assert.True(frm IsNot Nothing, Log(menu))
        ' The new document is open: today's dates are set.
        Assert.Equal(Today, frm.edDatDoc.TextData)
        Assert.Equal(Today, frm.edDatreg.TextData)
        Dim strErr As String = ""
        Assert.True(frm.LoadFattElettrPass(strNome, "4711", strErr), strErr & Log(menu))
        frm.edForn.Focus()
        frm.edForn.Text = CStr(Conto)
        frm.ckContabilizza.Checked = False
        frm.ckSalvAutomatico.Checked = True
        frm.tlbNuovo.PerformClick()
        Assert.True(frm.tlbSalva.Enabled, Log(menu))
        frm.edTm_datpar.Focus()
        frm.edTm_datpar.TextData = frm.edDatreg.TextData
        frm.edTm_alfpar.Focus()
        frm.edTm_alfpar.Text = "F"
        frm.edTm_numpar.Focus()
        frm.edTm_numpar.Text = "88"
        Dim g = CType(frm.grHlmo.Controls(0), DataGridView)
        g.Focus()
        g.CurrentCell = g.Rows(0).Cells(frm.xx_seleziona.Name)
        ' A click on the check box.
        GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(g, {New DataGridViewCellEventArgs(g.CurrentCell.ColumnIndex, 0)})
        Return frm
    End Function

    ' The order line the invoice refers to is ticked and the immediate invoice (type L) saved by the
    ' host's document program through CLEVEBOLL, in its document's year with the received document as typed.
    <Fact>
    Public Sub Feim_FatturaImmediataSalvataDaOrdine()
        Const Conto As Integer = 20010001
        FatturaRicevuta("IT01234567890_FEIM1.xml", 152.5D, Conto, 7)
        ' Another open order of the supplier, which the invoice does not refer to.
        Esegui("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_flevas, td_datord) VALUES (@p0, 'O', 2026, ' ', 9, @p1, 'N', '2026-10-01')", Ditta, Conto)
        Esegui("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_quant, mo_prezzo, mo_flevas, mo_codiva) " &
               "VALUES (@p0, 'O', 2026, ' ', 9, 1, 'ART01', 'VITE M4', 4, 12.5, 'N', 22)", Ditta)
        Dim menu = NuovoMenu()
        Dim frm = NuovaFattura(menu, Conto, "IT01234567890_FEIM1.xml")
        ' The supplier's settings for the invoice were read (no column error): only the order it refers to is listed.
        Assert.Equal(1, CType(frm.grHlmo.Controls(0), DataGridView).Rows.Count)
        frm.tlbSalva.PerformClick()
        Dim testa = Esegui("SELECT * FROM testmag WHERE codditt = @p0 AND tm_tipork = 'L' AND tm_conto = @p1", Ditta, Conto)
        Assert.True(testa.Rows.Count = 1, Log(menu))
        Dim corpo = Esegui("SELECT * FROM movmag WHERE codditt = @p0 AND mm_tipork = 'L' AND mm_numdoc = @p1", Ditta, testa.Rows(0)("tm_numdoc"))
        Assert.Equal("ART01", CStr(corpo.Rows(0)("mm_codart")))
        Assert.Equal(7, CInt(corpo.Rows(0)("mm_ornum")))
        Assert.Equal(125D, CDec(corpo.Rows(0)("mm_valore")))
        Assert.Equal(2026, CInt(testa.Rows(0)("tm_anno")))
        Assert.Equal(Today, CDate(testa.Rows(0)("tm_datpar")))
        Assert.Equal("F", CStr(testa.Rows(0)("tm_alfpar")))
        Assert.Equal(88, CInt(testa.Rows(0)("tm_numpar")))
    End Sub

    ' The VAT competence date may lie at most one year before or after the registration: else nothing is saved.
    <Fact>
    Public Sub Feim_CompetenzaIvaFuoriAnnoNonSalva()
        Const Conto As Integer = 20010002
        FatturaRicevuta("IT01234567890_FEIM2.xml", 152.5D, Conto, 8)
        Dim menu = NuovoMenu()
        Dim frm = NuovaFattura(menu, Conto, "IT01234567890_FEIM2.xml")
        frm.edDatCompIva.Focus()
        frm.edDatCompIva.TextData = frm.edDatreg.TextData.AddYears(-2)
        frm.tlbSalva.PerformClick()
        Assert.Contains("data di competenza IVA", Log(menu))
        Assert.Equal(0, Esegui("SELECT * FROM testmag WHERE codditt = @p0 AND tm_tipork = 'L' AND tm_conto = @p1", Ditta, Conto).Rows.Count)
    End Sub

End Class

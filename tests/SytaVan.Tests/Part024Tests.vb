''' <summary>024 FRMQQFEIM: immediate invoices made from a supplier's open orders, the form opened as the launcher opens it.</summary>
Public Class Part024Tests

    ' The supplier Conto with its open order nOrdine (one line of 10 x 12.50).
    Private Shared Sub OrdineFornitore(ByVal Conto As Integer, ByVal nOrdine As Integer)
        If Esegui("SELECT * FROM artico WHERE codditt = @p0 AND ar_codart = 'ART01'", Ditta).Rows.Count = 0 Then
            Esegui("INSERT INTO artico (codditt, ar_codart, ar_descr) VALUES (@p0, 'ART01', 'BULLONE M4')", Ditta)
        End If
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES (@p0, @p1, 'FORNITORE SPA', 'F')", Ditta, Conto)
        Esegui("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_flevas, td_datord) VALUES (@p0, 'O', 2026, ' ', @p2, @p1, 'N', '2026-11-10')", Ditta, Conto, nOrdine)
        Esegui("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_quant, mo_prezzo, mo_flevas, mo_codiva) " &
               "VALUES (@p0, 'O', 2026, ' ', @p1, 1, 'ART01', 'VITE M4', 10, 12.5, 'N', 22)", Ditta, nOrdine)
    End Sub

    ' A click on the check box of a grid's cell.
    Friend Shared Sub Spunta(ByVal g As DataGridView, ByVal nRiga As Integer, ByVal strColonna As String)
        g.CurrentCell = g.Rows(nRiga).Cells(strColonna)
        GetType(DataGridView).GetMethod("OnCellContentClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(g, {New DataGridViewCellEventArgs(g.CurrentCell.ColumnIndex, nRiga)})
    End Sub

    ' Opened as the launcher opens it, the supplier typed, Nuovo (no message), the received document typed; the order grid
    ' lists the supplier's open orders with none of their lines shown: order nOrdine is ticked in it ("Visualizza", its lines
    ' are listed, and "Sel. tutte le righe", they are ticked).
    Private Shared Function NuovaFattura(ByVal menu As CLE__MENU, ByVal Conto As Integer, ByVal nOrdine As Integer) As FRMQQFEIM
        Dim frm As FRMQQFEIM = ApriForm(menu, "FRMQQFEIM", "BNQQFEIM")
        Assert.True(frm IsNot Nothing, Log(menu))
        ' The new document is open: today's dates are set.
        Assert.Equal(Today, frm.edDatDoc.TextData)
        Assert.Equal(Today, frm.edDatreg.TextData)
        frm.edForn.Focus()
        frm.edForn.Text = CStr(Conto)
        frm.ckContabilizza.Checked = False
        frm.ckSalvAutomatico.Checked = True
        frm.tlbNuovo.PerformClick()
        Assert.True(frm.tlbSalva.Enabled, Log(menu))
        Assert.DoesNotMatch("(?m) [SN]\r?$", Log(menu))
        frm.edTm_datpar.Focus()
        frm.edTm_datpar.TextData = frm.edDatreg.TextData
        frm.edTm_alfpar.Focus()
        frm.edTm_alfpar.Text = "F"
        frm.edTm_numpar.Focus()
        frm.edTm_numpar.Text = "88"
        Assert.Equal(0, CType(frm.grHlmo.Controls(0), DataGridView).Rows.Count)
        Dim g = CType(frm.grTesta.Controls(0), DataGridView)
        g.Focus()
        Dim nRiga As Integer = g.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(frm.td_numord.Name).Value) = nOrdine).Index
        Spunta(g, nRiga, frm.xx_selez.Name)
        Spunta(g, nRiga, frm.xx_seltutto.Name)
        Return frm
    End Function

    ' The lines of order 7 ticked in the order grid, the immediate invoice (type L) is saved by the host's document program
    ' through CLEVEBOLL, in its document's year with the received document as typed.
    <Fact>
    Public Sub Feim_FatturaImmediataSalvataDaOrdine()
        Const Conto As Integer = 20010001
        OrdineFornitore(Conto, 7)
        ' Another open order of the supplier, not chosen.
        Esegui("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_flevas, td_datord) VALUES (@p0, 'O', 2026, ' ', 9, @p1, 'N', '2026-10-01')", Ditta, Conto)
        Esegui("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_quant, mo_prezzo, mo_flevas, mo_codiva) " &
               "VALUES (@p0, 'O', 2026, ' ', 9, 1, 'ART01', 'VITE M4', 4, 12.5, 'N', 22)", Ditta)
        Dim menu = NuovoMenu()
        Dim frm = NuovaFattura(menu, Conto, 7)
        ' Only the chosen order's line is listed, and ticked.
        Dim righe = CType(frm.grHlmo.Controls(0), DataGridView)
        Assert.Equal(1, righe.Rows.Count)
        Assert.Equal("S", CStr(righe.Rows(0).Cells(frm.xx_seleziona.Name).Value))
        frm.tlbSalva.PerformClick()
        Assert.DoesNotContain("Invalid column", Log(menu))
        Dim testa = Esegui("SELECT * FROM testmag WHERE codditt = @p0 AND tm_tipork = 'L' AND tm_conto = @p1", Ditta, Conto)
        Assert.True(testa.Rows.Count = 1, Log(menu))
        Dim corpo = Esegui("SELECT * FROM movmag WHERE codditt = @p0 AND mm_tipork = 'L' AND mm_numdoc = @p1", Ditta, testa.Rows(0)("tm_numdoc"))
        Assert.Equal("ART01", CStr(corpo.Rows(0)("mm_codart")))
        Assert.Equal(7, CInt(corpo.Rows(0)("mm_ornum")))
        Assert.Equal(125D, CDec(corpo.Rows(0)("mm_valore")))
        Assert.Equal(Today.Year, CInt(testa.Rows(0)("tm_anno")))
        Assert.Equal(Today, CDate(testa.Rows(0)("tm_datpar")))
        Assert.Equal("F", CStr(testa.Rows(0)("tm_alfpar")))
        Assert.Equal(88, CInt(testa.Rows(0)("tm_numpar")))
    End Sub

    ' Opened from 019 (APRI;invoice;SdI id;supplier) for a received invoice whose line refers to the supplier's order 5:
    ' the XML's lines are listed with their article code, and Nuovo matches them to the order's lines by our article
    ' code (the supplier's scheme): order 5 and its line are ticked.
    <Fact>
    Public Sub Feim_ApertaDaFaep_RigheXmlAbbinateAllOrdine()
        Part019Tests.DittaEFornitore()
        Esegui("INSERT INTO artico (codditt, ar_codart, ar_descr) VALUES (@p0, 'ART01', 'BULLONE M4')", Ditta)
        Esegui("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_flevas, td_datord) VALUES (@p0, 'O', 2026, ' ', 5, 20030001, 'N', '2026-11-10')", Ditta)
        Esegui("INSERT INTO movord (codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_riga, mo_codart, mo_descr, mo_quant, mo_prezzo, mo_flevas, mo_codiva) " &
               "VALUES (@p0, 'O', 2026, ' ', 5, 1, 'ART01', 'VITE M4', 10, 12.5, 'N', 22)", Ditta)
        Esegui("INSERT INTO LANBERIA_FEPA_SchemiFattureDifferite (codditt, tb_codschema, tb_codice_articolo_nostro, tb_articolo_codice_tipo) VALUES (@p0, 1, 'S', 'INTERNO')", Ditta)
        Esegui("INSERT INTO LANBERIA_FE_AnagraExt (codditt, hh_conto, hh_destdiv, hh_codschema) VALUES (@p0, 20030001, 0, 1)", Ditta)
        Dim menu = NuovoMenu()
        Part019Tests.ImportaFattura(Part019Tests.ApriConsolle(menu), "IT05550550550_00B02")
        Dim frm As FRMQQFEIM = ApriForm(menu, "FRMQQFEIM", "BNQQFEIM", New CLE__CLDP With {.strPar1 = "BNQQFAEP", .strParam = "APRI;IT05550550550_00B02;9301;20030001"})
        Assert.True(frm IsNot Nothing AndAlso frm.bCalledFromConsFE, Log(menu))
        Dim xml = frm.oCleFEIM.dttXml_Ordini_R
        Assert.True(xml IsNot Nothing AndAlso xml.Rows.Count = 1, Log(menu))
        Assert.Equal("ART01", CStr(xml.Rows(0)("XmlOrdineRArtCod")))
        frm.tlbNuovo.PerformClick()
        Assert.Equal("S", CStr(frm.dsTesta.Tables("TESTORD").Select("td_numord = 5")(0)("xx_selez")))
        Dim riga = frm.dsHlmo.Tables("MOVORD").Select("mo_numord = 5")(0)
        Assert.Equal("S", CStr(riga("xx_seleziona")))
        Assert.Equal(8D, CDec(riga("xx_quadaeva")))
    End Sub

    ' The VAT competence date may lie at most one year before or after the registration: else nothing is saved.
    <Fact>
    Public Sub Feim_CompetenzaIvaFuoriAnnoNonSalva()
        Const Conto As Integer = 20010002
        OrdineFornitore(Conto, 8)
        Dim menu = NuovoMenu()
        Dim frm = NuovaFattura(menu, Conto, 8)
        frm.edDatCompIva.Focus()
        frm.edDatCompIva.TextData = frm.edDatreg.TextData.AddYears(-2)
        frm.tlbSalva.PerformClick()
        Assert.Contains("data di competenza IVA", Log(menu))
        Assert.Equal(0, Esegui("SELECT * FROM testmag WHERE codditt = @p0 AND tm_tipork = 'L' AND tm_conto = @p1", Ditta, Conto).Rows.Count)
    End Sub

    ' A received invoice whose XML lines are numbered 10 and 20 (ids 1 and 2) and whose order 1 refers to line 20: the
    ' order's grid lists that line with its unit price, and its VAT totals sum that line alone.
    <Fact>
    Public Sub Feim_OrdineXml_RigaRiferitaConPrezzoETotali()
        Esegui("INSERT INTO LANBERIA_FEPA_Fatture (codditt, ie_nome_fattura, ie_id_sdi, ie_Id_DatiGenerali) VALUES (@p0, 'IT05550550550_00C01', '9401', 2401)", Ditta)
        Esegui("INSERT INTO LANBERIA_FE_DettLinee (ID_DatiGenerali, ID_DettaglioLinee, NumeroLinea, Descrizione, Quantita, PrezzoUnitario, PrezzoTotale, AliquotaIVA) VALUES (2401, 1, 10, 'VITI', 10, 10, 100, 22), (2401, 2, 20, 'DADI', 10, 5, 50, 22)")
        Esegui("INSERT INTO LANBERIA_FE_DatiOrdineAcq (Id_DatiGenerali, Id_DatiOrdineAcquisto, IdDocumento) VALUES (2401, 1, '5')")
        Esegui("INSERT INTO LANBERIA_FE_RifNuLinOrdAcq (Id_DatiGenerali, Id_DatiOrdineAcquisto, RiferimentoNumeroLinea) VALUES (2401, 1, 20)")
        Dim menu = NuovoMenu()
        Dim frm As FRMQQFEIM = ApriForm(menu, "FRMQQFEIM", "BNQQFEIM")
        Dim strErr As String = ""
        Assert.True(frm.oCleFEIM.LoadXmlInfo_OrdiniRighe("IT05550550550_00C01", "9401", 2401, 1, strErr), Log(menu))
        frm.CaricaXmlOrini_R(frm.oCleFEIM.dttXml_Ordini_R)
        Assert.Equal(1, frm.grvXmlDDT_Righe.RowCount)
        Assert.Equal(5D, CDec(frm.grvXmlDDT_Righe.GetRowCellValue(0, frm.XmlOrdineRPrezzo)))
        Dim tot = frm.oCleFEIM.dttXml_Ordini_Totali
        Assert.Equal(1, tot.Rows.Count)
        Assert.Equal(50D, CDec(tot.Rows(0)("XmlOrdiniCastIvaImponibile")))
    End Sub

    ' The supplier's scheme pairs by barcode. Order 5 is matched to the XML lines numbered 10 and 20 (ids 1 and 2): line
    ' 20 carries our company's barcode of ART01 and is paired with the order's line; line 10 carries a barcode that only
    ' another company gives to its ART01, and is not.
    <Fact>
    Public Sub Feim_AbbinamentoCorpo_NumeroLineaEBarcodeDellaDitta()
        Const Conto As Integer = 20010003
        OrdineFornitore(Conto, 5)
        Esegui("INSERT INTO barcode (codditt, bc_code, bc_codart) VALUES (@p0, '800111', 'ART01'), ('ALTRA', '800999', 'ART01')", Ditta)
        Esegui("INSERT INTO LANBERIA_FEPA_SchemiFattureDifferite (codditt, tb_codschema, tb_codice_articolo_barcode, tb_articolo_codice_tipo) VALUES (@p0, 1, 'S', 'EAN')", Ditta)
        Esegui("INSERT INTO LANBERIA_FE_AnagraExt (codditt, hh_conto, hh_destdiv, hh_codschema) VALUES (@p0, @p1, 0, 1)", Ditta, Conto)
        Esegui("INSERT INTO LANBERIA_FE_DettLinee (ID_DatiGenerali, ID_DettaglioLinee, NumeroLinea, Descrizione, Quantita, PrezzoUnitario, PrezzoTotale, AliquotaIVA) VALUES (2402, 1, 10, 'VITE M4', 10, 12.5, 125, 22), (2402, 2, 20, 'VITE M4', 10, 12.5, 125, 22)")
        Esegui("INSERT INTO LANBERIA_FE_CodiceArticolo (ID_DatiGenerali, ID_DettaglioLinee, ID_CodiceArticolo, CodiceTipo, CodiceValore) VALUES (2402, 1, 1, 'EAN', '800999'), (2402, 2, 1, 'EAN', '800111')")
        Dim menu = NuovoMenu()
        Dim frm As FRMQQFEIM = ApriForm(menu, "FRMQQFEIM", "BNQQFEIM")
        Dim testa As New DataTable
        For Each c In {"td_tipork", "td_anno", "td_serie", "td_numord", "idDatiOrdAcq", "rifNumLinea"}
            testa.Columns.Add(c)
        Next
        testa.Rows.Add("O", 2026, " ", 5, 1, 10)
        testa.Rows.Add("O", 2026, " ", 5, 1, 20)
        Dim corpo As DataTable = Nothing
        Assert.True(frm.oCleFEIM.oCldFeim.CercaAccoppiamentiXmlCorpo(Ditta, testa, 2402, Conto, testa, corpo), Log(menu))
        Assert.Equal({2}, corpo.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("xx_id_linea_xml"))).ToArray)
    End Sub

End Class

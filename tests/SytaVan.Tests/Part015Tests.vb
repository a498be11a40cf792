''' <summary>
''' 015 FRMQQMAPT (CODICI FATTURAZIONE ELETTRONICA), opened as the host opens BNQQMAPT. Its Load first asks
''' Business File (004's CLEHHBUSF over 058's SDK) whether the integration module is licensed, which the
''' stand-in database refuses; the tests start behind that check: Load's handler is taken off and its
''' steps after the check (InitControls, loadGrid) are run.
''' </summary>
Public Class Part015Tests

    Private Function ApriMapt(ByVal menu As CLE__MENU) As FRMQQMAPT
        Dim frm As FRMQQMAPT = menu.NTSNewForm("SytaVan", "FRMQQMAPT", "BNQQMAPT", New CLE__CLDP, Ditta)
        RemoveHandler frm.Load, AddressOf frm.FRMQQMAPT_Load
        frm.Show()
        frm.InitControls()
        frm.loadGrid()
        Application.DoEvents()
        Return frm
    End Function

    ' A new payment-mode mapping (host payment code -> FatturaPA MPxx) is saved to the mapping table.
    <Fact>
    Public Sub Mapt_NuovaModalitaPagamentoSalvata()
        Esegui("INSERT INTO tabpaga (codditt, tb_codpaga, tb_despaga, tb_tippaga) VALUES (@p0, 7, 'BONIFICO 30GG', 5)", Ditta)
        Esegui("INSERT INTO LANBERIA_FE_Map_D_ModalitaPagamento (ModalitaPagamento, Descrizione) VALUES ('MP05', 'bonifico')")
        Dim menu = NuovoMenu()
        Dim frm = ApriMapt(menu)
        frm.tbMap.SelectedTabPageIndex = 0
        frm.tlbNuovo_ItemClick(Nothing, Nothing)
        frm.grvTipPag.SetFocusedRowCellValue(frm.id_tipopagamento, 5)
        frm.grvTipPag.SetFocusedRowCellValue(frm.id_codicepagamento, 7)
        frm.grvTipPag.SetFocusedRowCellValue(frm.modalitapagamento, "MP05")
        Assert.Equal("BONIFICO 30GG", frm.grvTipPag.GetFocusedRowCellValue(frm.xx_descrpagamento))
        frm.tlbSalva_ItemClick(Nothing, Nothing)
        Dim db = Esegui("SELECT ID_TipoPagamento, ModalitaPagamento FROM LANBERIA_FE_Map_ModalitaPagamento WHERE ID_CodicePagamento = 7")
        Assert.Equal(1, db.Rows.Count)
        Assert.Equal("MP05", db.Rows(0)("ModalitaPagamento"))
        Assert.Equal(5, CInt(db.Rows(0)("ID_TipoPagamento")))
        frm.Close()
    End Sub

    ' A payment reason whose code is already mapped is refused, and the table keeps the saved row only.
    <Fact>
    Public Sub Mapt_CodiceCausaleDuplicatoRifiutato()
        Esegui("INSERT INTO LANBERIA_FE_Map_CausaliPagamento (Codice, CausalePagamento) VALUES ('01', 'A')")
        Dim menu = NuovoMenu()
        Dim frm = ApriMapt(menu)
        frm.tbMap.SelectedTabPageIndex = 3
        frm.tlbNuovo_ItemClick(Nothing, Nothing)
        frm.grvCausPag.SetFocusedRowCellValue(frm.codice_causpag, "01")
        frm.grvCausPag.SetFocusedRowCellValue(frm.causalepagamento, "B")
        frm.tlbSalva_ItemClick(Nothing, Nothing)
        Assert.Contains("già presente una riga con il codice 01", Log(menu))
        Dim db = Esegui("SELECT CausalePagamento FROM LANBERIA_FE_Map_CausaliPagamento WHERE Codice = '01'")
        Assert.Equal(1, db.Rows.Count)
        Assert.Equal("A", db.Rows(0)(0))
    End Sub

    ' Two rows mapping the same special character are refused on save, and the edit stays unsaved.
    <Fact>
    Public Sub Mapt_CarattereDuplicatoRifiutato()
        Esegui("INSERT INTO LANBERIA_FE_Map_Caratteri (ID_Char, Carattere, Sostituzione) VALUES (1, '&', 'e'), (2, '&', 'y')")
        Dim menu = NuovoMenu()
        Dim frm = ApriMapt(menu)
        frm.tbMap.SelectedTabPageIndex = 9
        frm.grvCarSpec.SetFocusedRowCellValue(frm.sostituzione, "E")
        frm.tlbSalva_ItemClick(Nothing, Nothing)
        Assert.Contains("già presente una riga con il carattere &", Log(menu))
        Assert.Equal("e", Esegui("SELECT Sostituzione FROM LANBERIA_FE_Map_Caratteri WHERE ID_Char = 1").Rows(0)(0))
        frm.Close()
    End Sub

    ' Delete on the special characters page is refused, and a pending edit of that page stays unsaved.
    <Fact>
    Public Sub Mapt_CancellaCaratteriNonSalva()
        Esegui("INSERT INTO LANBERIA_FE_Map_Caratteri (ID_Char, Carattere, Sostituzione) VALUES (1, '&', 'e')")
        Dim menu = NuovoMenu()
        Dim frm = ApriMapt(menu)
        frm.tbMap.SelectedTabPageIndex = 9
        frm.grvCarSpec.SetFocusedRowCellValue(frm.sostituzione, "E")
        frm.tlbCancella_ItemClick(Nothing, Nothing)
        Assert.Contains("Non è possibile eliminare righe", Log(menu))
        Assert.Equal("e", Esegui("SELECT Sostituzione FROM LANBERIA_FE_Map_Caratteri WHERE ID_Char = 1").Rows(0)(0))
    End Sub

End Class

''' <summary>008 FRMQQMAPX (MAPPATURA XML FATTURAZIONE ELETTRONICA), opened as the host opens BNQQMAPX.</summary>
Public Class Part008Tests

    Private Sub Sezione()
        Esegui("INSERT INTO LANBERIA_FE_Map_Xml_Sezioni (sz_idsezxml, sz_descrizione) VALUES (1, 'DatiGeneraliDocumento')")
        Esegui("INSERT INTO LANBERIA_FE_Map_Xml_SezioniDett (sf_idsezdett, sf_idsezxml, sf_descrizione, sf_tipodato, sf_lunghezza) VALUES (10, 1, 'Causale', 'varchar', 200)")
        Esegui("INSERT INTO LANBERIA_FE_Map_Xml_TipiOperazioni (to_idtipoopz, to_descrizione) VALUES ('S', 'Sostituisci')")
        Esegui("INSERT INTO LANBERIA_FE_TabTipork (hh_tipork, hh_descr) VALUES ('D', 'Fattura differita emessa')")
        Esegui("INSERT INTO LANBERIA_FE_Map_Xml_SezioniDett (sf_idsezdett, sf_idsezxml, sf_descrizione, sf_tipodato, sf_lunghezza) VALUES (11, 1, 'NumeroColli', 'int', 0)")
        Esegui("INSERT INTO LANBERIA_FE_Map_Xml_TabelleBus (tx_idtabellabus, tx_idsezxml, tx_descrizione) VALUES (1, 1, 'testmag')")
    End Sub

    ' A new rule is saved for the company; then a fixed-value parameter of it.
    <Fact>
    Public Sub Mapx_NuovaRegolaConParametro()
        Sezione()
        Dim menu = NuovoMenu()
        Dim frm As FRMQQMAPX = ApriForm(menu, "FRMQQMAPX", "BNQQMAPX", New CLE__CLDP)
        Assert.NotNull(frm)
        frm.grRegola.Controls(0).Focus()
        frm.tlbNuovo_ItemClick(Nothing, Nothing)
        frm.grvRegola.SetFocusedRowCellValue(frm.rg_idsezxml, 1)
        frm.grvRegola.SetFocusedRowCellValue(frm.rg_idtipoopz, "S")
        frm.grvRegola.SetFocusedRowCellValue(frm.rg_ordineapp, 7)
        frm.grvRegola.SetFocusedRowCellValue(frm.rg_tipork, "D")
        frm.grvRegola.UpdateCurrentRow()
        frm.tlbSalva_ItemClick(Nothing, Nothing)
        Dim db = Esegui("SELECT rg_idregola, rg_idsezxml, rg_idtipoopz, rg_tipork FROM LANBERIA_FE_Map_Xml_Regole WHERE codditt = @p0 AND rg_ordineapp = 7", Ditta)
        Assert.Equal(1, db.Rows.Count)
        Assert.Equal("S", db.Rows(0)("rg_idtipoopz"))
        Dim lId As Integer = CInt(db.Rows(0)("rg_idregola"))

        frm.grParametri.Controls(0).Focus()
        frm.tlbNuovo_ItemClick(Nothing, Nothing)
        frm.grvParametri.SetFocusedRowCellValue(frm.dr_idsezdett, 10)
        frm.grvParametri.SetFocusedRowCellValue(frm.dr_valore, "Vendita merci")
        frm.grvParametri.SetFocusedRowCellValue(frm.dr_ordineapp, 1)
        frm.grvParametri.UpdateCurrentRow()
        frm.tlbSalva_ItemClick(Nothing, Nothing)
        Dim par = Esegui("SELECT dr_riga, dr_tipovalore, dr_valore FROM LANBERIA_FE_Map_Xml_RegoleDett WHERE dr_idregola = @p0", lId)
        Assert.Equal(1, par.Rows.Count)
        Assert.Equal("F", par.Rows(0)("dr_tipovalore"))
        Assert.Equal("Vendita merci", par.Rows(0)("dr_valore"))
        frm.Close()
    End Sub

    ' Duplicate: a saved rule is copied as a new rule; a rule whose data fail the rule checks (no
    ' application order) is not copied.
    <Fact>
    Public Sub Mapx_DuplicaRegola()
        Sezione()
        Esegui("INSERT INTO LANBERIA_FE_Map_Xml_Regole (codditt, rg_idsezxml, rg_idtipoopz, rg_ordineapp, rg_tipork, rg_note) VALUES (@p0, 1, 'S', 3, 'D', 'causale fissa'), (@p0, 1, 'S', 0, 'D', 'senza ordine')", Ditta)
        Dim menu = NuovoMenu()
        Dim frm As FRMQQMAPX = ApriForm(menu, "FRMQQMAPX", "BNQQMAPX", New CLE__CLDP)
        frm.grRegola.Controls(0).Focus()
        Dim dtt = frm.dsRegole.Tables("LANBERIA_FE_Map_Xml_Regole")
        frm.grvRegola.FocusedRowHandle = dtt.Rows.IndexOf(dtt.Select("rg_note = 'causale fissa'")(0))
        frm.tlbDuplica_ItemClick(Nothing, Nothing)
        Dim db = Esegui("SELECT rg_ordineapp, rg_tipork FROM LANBERIA_FE_Map_Xml_Regole WHERE rg_note = 'causale fissa'")
        Assert.Equal(2, db.Rows.Count)
        Assert.True(db.Rows.Cast(Of DataRow).All(Function(r) CInt(r("rg_ordineapp")) = 3 AndAlso CStr(r("rg_tipork")) = "D"))

        dtt = frm.dsRegole.Tables("LANBERIA_FE_Map_Xml_Regole")
        frm.grvRegola.FocusedRowHandle = dtt.Rows.IndexOf(dtt.Select("rg_note = 'senza ordine'")(0))
        frm.tlbDuplica_ItemClick(Nothing, Nothing)
        Assert.Contains("Inserire un ordine di applicazione per la regola", Log(menu))
        Assert.Equal(1, Esegui("SELECT * FROM LANBERIA_FE_Map_Xml_Regole WHERE rg_note = 'senza ordine'").Rows.Count)
        frm.Close()
    End Sub

    ' A parameter reading a business field (type C) whose database type does not fit the XML field is
    ' refused: a date column of testmag for an int field.
    <Fact>
    Public Sub Mapx_ParametroCampoDiTipoDiversoRifiutato()
        Sezione()
        Esegui("INSERT INTO LANBERIA_FE_Map_Xml_Regole (codditt, rg_idsezxml, rg_idtipoopz, rg_ordineapp, rg_tipork, rg_note) VALUES (@p0, 1, 'S', 5, 'D', 'colli')", Ditta)
        Dim menu = NuovoMenu()
        Dim frm As FRMQQMAPX = ApriForm(menu, "FRMQQMAPX", "BNQQMAPX", New CLE__CLDP)
        Dim dtt = frm.dsRegole.Tables("LANBERIA_FE_Map_Xml_Regole")
        Dim dr = dtt.Select("rg_note = 'colli'")(0)
        frm.grvRegola.FocusedRowHandle = dtt.Rows.IndexOf(dr)
        frm.grParametri.Controls(0).Focus()
        frm.tlbNuovo_ItemClick(Nothing, Nothing)
        frm.grvParametri.SetFocusedRowCellValue(frm.dr_idsezdett, 11)
        frm.grvParametri.SetFocusedRowCellValue(frm.dr_tipovalore, "C")
        frm.grvParametri.SetFocusedRowCellValue(frm.dr_idtabellabus, 1)
        frm.grvParametri.SetFocusedRowCellValue(frm.dr_campo, "tm_datdoc")
        frm.grvParametri.SetFocusedRowCellValue(frm.dr_ordineapp, 1)
        frm.grvParametri.UpdateCurrentRow()
        frm.tlbSalva_ItemClick(Nothing, Nothing)
        Assert.Contains("Il campo scelto contiene dati di tipo data e ora mentre la sezione XML accetta solamente dati di tipo intero", Log(menu))
        Assert.Equal(0, Esegui("SELECT * FROM LANBERIA_FE_Map_Xml_RegoleDett WHERE dr_idregola = @p0", dr("rg_idregola")).Rows.Count)
        frm.Close()
    End Sub

End Class

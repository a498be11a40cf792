Imports Lanveren.BusinessObject.Utilities.Utility

''' <summary>One test per plug-in's job, through its form and entity as the host opens them.</summary>
Public Class PluginTests

    ' 027: the keys that archive a document under an item.
    <Fact>
    Public Sub Crar_ChiaviArticolo()
        ' The list starts as Nothing and is filled through the call's by-reference argument, so a
        ' False result would leave it empty.
        Dim lista As List(Of ClsInfoSalvataggio) = Nothing
        Assert.True(CLEHHCRAR.Articoli_CreazioneChiaviSalvataggio("ERP", Ditta, "ART01", lista))
        ' Single throws unless exactly one entry is flagged as principal, so the test also
        ' requires one and only one main key set.
        Dim princ = lista.Single(Function(i) i.bPrincipale)
        Assert.Equal("artico", princ.TabellaGestionale)
        Assert.Equal("ART01", princ.ListCampiValore("ar_codart"))
        Assert.Equal(Ditta, princ.ListCampiValore("codditt"))
    End Sub

    ' 012: accounting statuses saved; an id already used is refused.
    <Fact>
    Public Sub Stco_IdDuplicatoRifiutato()
        Dim menu = NuovoMenu()
        Dim o As Object = Nothing, strErr As String = ""
        ' The entity is created from its library and class names at run time; on failure strErr
        ' carries the reason shown by the assertion.
        Assert.True(CLN__STD.NTSIstanziaDll(menu.App.ServerDir, menu.App.NetDir, "BNQQSTCO", "BEQQSTCO", o, strErr), strErr)
        ' The late-bound object is converted to the entity's type here, so a wrong class fails at
        ' this line.
        Dim ent As CLEQQSTCO = o
        Assert.True(ent.Init(menu.App, Nothing, menu.oCleComm, "", False, "", ""))
        Dim ds As DataSet = Nothing
        ' Apri fills ds through its by-reference argument; the table read below belongs to that
        ' data set.
        Assert.True(ent.Apri(Ditta, ds))
        Dim dtt = ds.Tables("LANBERIA_FE_StatoContabile")
        ' Each Nuovo appends one row, and Rows(0) assumes the table was empty after Apri.
        ent.Nuovo()
        dtt.Rows(0)("tb_idstatocontabile") = 7
        dtt.Rows(0)("tb_descrizione") = "Da registrare"
        Assert.True(ent.Salva(False))
        ent.Nuovo()
        ' Writing an id already held by the first row is refused by the entity: the cell no longer
        ' holds 7 and the message is logged.
        dtt.Rows(1)("tb_idstatocontabile") = 7
        Assert.NotEqual(7, CLN__STD.NTSCInt(dtt.Rows(1)("tb_idstatocontabile")))
        Assert.Contains("già stato utilizzato", Log(menu))
        ' The query has no company filter, so it counts every stored row with id 7.
        Assert.Equal(1, Esegui("SELECT * FROM LANBERIA_FE_StatoContabile WHERE tb_IdStatoContabile = 7").Rows.Count)
    End Sub

    ' 012: a save that fails partway (an id stored meanwhile by another user) writes none of its statuses.
    <Fact>
    Public Sub Stco_SalvataggioFallitoNonScriveNulla()
        Dim menu = NuovoMenu()
        Dim o As Object = Nothing, strErr As String = ""
        Assert.True(CLN__STD.NTSIstanziaDll(menu.App.ServerDir, menu.App.NetDir, "BNQQSTCO", "BEQQSTCO", o, strErr), strErr)
        Dim ent As CLEQQSTCO = o
        Assert.True(ent.Init(menu.App, Nothing, menu.oCleComm, "", False, "", ""))
        Dim ds As DataSet = Nothing
        Assert.True(ent.Apri(Ditta, ds))
        Dim dtt = ds.Tables("LANBERIA_FE_StatoContabile")
        ' Nuovo appends, so the last row is the one just added for each id.
        For Each id As Integer In {31, 32}
            ent.Nuovo()
            dtt.Rows(dtt.Rows.Count - 1)("tb_idstatocontabile") = id
            dtt.Rows(dtt.Rows.Count - 1)("tb_descrizione") = "Stato " & id
        Next
        ' Id 32 is stored directly before the save, as another user would, so saving the second
        ' new row must fail.
        Esegui("INSERT INTO LANBERIA_FE_StatoContabile (tb_IdStatoContabile, tb_Descrizione) VALUES (32, 'Altro utente')")
        Assert.False(ent.Salva(False))
        ' Row 31 would be written before 32, yet it is absent: the failed save wrote none of its
        ' rows.
        Assert.Equal(0, Esegui("SELECT * FROM LANBERIA_FE_StatoContabile WHERE tb_IdStatoContabile = 31").Rows.Count)
    End Sub

    ' 012: restoring one edited status leaves the entity changed while another row still holds its edit.
    <Fact>
    Public Sub Stco_RipristinoDiUnaRigaLasciaLeAltreModifiche()
        Dim menu = NuovoMenu()
        Dim o As Object = Nothing, strErr As String = ""
        Assert.True(CLN__STD.NTSIstanziaDll(menu.App.ServerDir, menu.App.NetDir, "BNQQSTCO", "BEQQSTCO", o, strErr), strErr)
        Dim ent As CLEQQSTCO = o
        Assert.True(ent.Init(menu.App, Nothing, menu.oCleComm, "", False, "", ""))
        Dim ds As DataSet = Nothing
        Assert.True(ent.Apri(Ditta, ds))
        Dim dtt = ds.Tables("LANBERIA_FE_StatoContabile")
        For Each id As Integer In {21, 22}
            ent.Nuovo()
            dtt.Rows(dtt.Rows.Count - 1)("tb_idstatocontabile") = id
            dtt.Rows(dtt.Rows.Count - 1)("tb_descrizione") = "Stato " & id
        Next
        ' Only the row matched by the filter is restored; row 21 is still a new, unsaved row, so
        ' the entity stays changed.
        Assert.True(ent.Ripristina(0, "tb_idstatocontabile = 22"))
        Assert.True(ent.RecordIsChanged)
    End Sub

    ' 014: the lookup searches the caller's query with the typed * wildcard.
    <Fact>
    Public Sub Zoom_RicercaConAsterisco()
        ' Two of the three descriptions start with VITE, so the wildcard search should return
        ' exactly Z1 and Z2.
        Esegui("INSERT INTO artico (codditt, ar_codart, ar_descr) VALUES (@p0, 'Z1', 'VITE M4'), (@p0, 'Z2', 'VITE M6'), (@p0, 'Z3', 'DADO M4')", Ditta)
        Dim menu = NuovoMenu()
        Dim frm As New FRMQQZOOM
        Dim par As New CLE__CLDP
        ' The base query aliases its columns as codicents and descrizionents, the names read back
        ' below; the where clause adds the test company.
        Assert.True(frm.Init(menu, "ZOOMARTICO", par, "select ar_codart as codicents, ar_descr as descrizionents from artico", " where codditt = '" & Ditta & "'",
                             "Codice", "Descrizione", "ar_descr", "Zoom articoli", Ditta))
        frm.Show()
        ' Showing the form and pumping messages lets its load run before its controls are used.
        Application.DoEvents()
        frm.ckOttimistico.Checked = False
        frm.edDescr.Text = "VITE*"
        frm.cmdRicerca_Click(frm, EventArgs.Empty)
        ' The codes are sorted so the check does not depend on the order the query returns.
        Dim codici = frm.dsHltb.Tables("ZOOMARTICO").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("codicents"))).OrderBy(Function(s) s).ToArray
        Assert.Equal({"Z1", "Z2"}, codici)
        frm.grvZoom.FocusedRowHandle = 0
        frm.cmdSeleziona_Click(frm, EventArgs.Empty)
        ' Row 0 may be Z1 or Z2, so only the shared prefix of the code and of the description
        ' after the separator are checked.
        Assert.StartsWith("Z", par.strOut)
        Assert.Contains("|VITE M", par.strOut)
    End Sub

    ' 025: an evaded (3) or closed (4) NSO order can't be picked; an open one can.
    <Fact>
    Public Sub Znso_SelezioneStato3o4Rifiutata()
        ' One order in state 1 and one in state 3, the state the selection must refuse.
        Esegui("INSERT INTO LANBERIA_NSO_Order (codditt, or_id_nso, or_id_sbd, or_id, or_id_stato, or_issue_date) VALUES (@p0, 1, 1, 'ORD-APERTO', 1, '2026-01-10'), (@p0, 2, 1, 'ORD-EVASO', 3, '2026-01-05')", Ditta)
        Dim menu = NuovoMenu()
        Dim par As New CLE__CLDP
        Dim frm As FRMQQZNSO = ApriForm(menu, "FRMQQZNSO", "BNQQZNSO", par)
        Assert.NotNull(frm)
        ' The list is found by name and held as Object, so its index is set late-bound; index 0
        ' lists both orders, as the count below shows.
        Dim lsStato As Object = frm.Controls.Find("lsStato", True)(0)
        lsStato.SelectedIndex = 0
        frm.cmdRicerca_Click(frm, EventArgs.Empty)
        Dim dtt = frm.dsZnso.Tables("CONTATTI")
        Assert.Equal(2, dtt.Rows.Count)
        ' The grid handle is taken from the table's row index, which assumes the grid keeps the
        ' table's order.
        frm.grvZoom.FocusedRowHandle = dtt.Rows.IndexOf(dtt.Select("or_id = 'ORD-EVASO'")(0))
        frm.cmdSeleziona_Click(frm, EventArgs.Empty)
        ' A refused pick leaves the caller's parameter unset.
        Assert.Null(par.ctlPar1)
        Assert.Contains("Evaso o Chiuso a saldo", Log(menu))
        frm.grvZoom.FocusedRowHandle = dtt.Rows.IndexOf(dtt.Select("or_id = 'ORD-APERTO'")(0))
        frm.cmdSeleziona_Click(frm, EventArgs.Empty)
        ' An accepted pick hands the chosen DataRow back through ctlPar1.
        Assert.Equal("ORD-APERTO", CType(par.ctlPar1, DataRow)("or_id"))
    End Sub

    ' 028: a new scheme is saved; a change is restored; the saved scheme is read back.
    <Fact>
    Public Sub Sche_SalvaERipristina()
        Dim menu = NuovoMenu()
        Dim par As New CLE__CLDP With {.strParam = "NUOV;"}
        Dim frm As FRMQQSCHE = ApriForm(menu, "FRMQQSCHE", "BNQQSCHE", par)
        Assert.NotNull(frm)
        Dim dtt = frm.dsSche.Tables("LANBERIA_FEPA_SchemiFattureDifferite")
        ' Opened with NUOV, the form holds the new scheme as the table's last row.
        Dim dr = dtt.Rows(dtt.Rows.Count - 1)
        dr("tb_desschema") = "Schema clienti PA"
        dr("tb_aliquota_iva") = "S"
        Assert.True(frm.Salva())
        Dim db = Esegui("SELECT tb_desschema, tb_aliquota_iva, tb_operat FROM LANBERIA_FEPA_SchemiFattureDifferite WHERE codditt = @p0 AND tb_codschema = @p1", Ditta, dr("tb_codschema"))
        Assert.Equal("Schema clienti PA", db.Rows(0)("tb_desschema"))
        Assert.Equal("S", db.Rows(0)("tb_aliquota_iva"))
        ' The save fills the operator column itself; the test never sets it.
        Assert.Equal("test", db.Rows(0)("tb_operat"))
        dr("tb_desschema") = "cambiata"
        ' Restore brings the row back to its saved values, undoing the unsaved description.
        frm.tlbRipristina_ItemClick(Nothing, Nothing)
        Assert.Equal("Schema clienti PA", dr("tb_desschema"))
        frm.Close()
    End Sub

    ' 017: with no up-to-date Business File database the window closes as it opens; a reprint code must
    ' be numeric before anything is printed.
    <Fact>
    Public Sub Stbg_SenzaBusinessFileSiChiudeERistampaNumerica()
        Dim menu = NuovoMenu()
        Dim frm = ApriForm(menu, "FRMHHSTBG", "BNHHSTBG", New CLE__CLDP)
        ' Without the database the form is returned but already hidden.
        Assert.False(frm.Visible)
        ' A second instance is created without being shown, so its confirm handler can be called
        ' directly.
        Dim frm2 As FRMHHSTBG = menu.NTSNewForm("SytaVan", "FRMHHSTBG", "BNHHSTBG", New CLE__CLDP, Ditta)
        frm2.edCodiceBarcodeRistampa.Text = "12A"
        ' The non-numeric code is rejected before any printing, and the message is logged.
        frm2.cmdConferma_Click(frm2, EventArgs.Empty)
        Assert.Contains("Il valore del barcode deve essere numerico", Log(menu))
    End Sub

End Class

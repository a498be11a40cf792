''' <summary>
''' 006, the e-invoice console FRMQQCOFE (BNQQCOFE) with its entity CLEQQCOFE (BEQQCOFE) and data class CLDQQCOFE
''' (BDQQCOFE), as the host opens it. Loading reads the Business File states first, behind its licence check, which
''' stays in force: the tests go on from the step after it.
''' </summary>
Public Class Part006Tests

    Private Shared Sub Fatture()
        Esegui("DELETE FROM LANBERIA_FE_TabTipork; INSERT INTO LANBERIA_FE_TabTipork (hh_tipork, hh_descr) VALUES ('A', 'Fatture immediate'), ('N', 'Note di credito')")
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1) VALUES (@p0, 1001, 'ROSSI SPA'), (@p0, 1002, 'COMUNE DI BRESSO')", Ditta)
        Esegui("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc) VALUES " &
               "(@p0, 'A', 2026, 'A', 10, 1001, '2026-03-02'), (@p0, 'A', 2026, 'A', 11, 1002, '2026-03-05'), (@p0, 'N', 2026, 'A', 3, 1001, '2026-03-06')", Ditta)
        Esegui("INSERT INTO LANBERIA_FE_DatiGenerali (ID_DatiGenerali, TipoDocumento, mancata_ricezione) VALUES (1, 'TD01', 'N'), (2, 'TD01', 'N'), (3, 'TD04', 'N')")
        Esegui("INSERT INTO LANBERIA_FE_TestMag (codditt, hh_tipork, hh_anno, hh_serie, hh_numdoc, hh_tipodoc, hh_xxconto, hh_xxdatdoc, hh_xxtotdoc, hh_Id_DatiGenerali, hh_Id_BusinessFile, hh_Obbl_CIG, hh_note) VALUES " &
               "(@p0, 'A', 2026, 'A', 10, 'A', 1001, '2026-03-02', 122, 1, 0, 'N', ''), (@p0, 'A', 2026, 'A', 11, 'A', 1002, '2026-03-05', 244, 2, 0, 'N', ''), (@p0, 'N', 2026, 'A', 3, 'N', 1001, '2026-03-06', 61, 3, 0, 'N', '')", Ditta)
    End Sub

    Private Shared Function Apri(menu As CLE__MENU) As FRMQQCOFE
        Dim frm As FRMQQCOFE = menu.NTSNewForm("SytaVan", "FRMQQCOFE", "BNQQCOFE", New CLE__CLDP, Ditta)
        Assert.NotNull(frm)
        Return frm
    End Function

    ' The console's job: the invoices of the filter are loaded and an edit of one is saved.
    <Fact>
    Public Sub Cofe_CaricaPerFiltroESalvaModifica()
        Fatture()
        Dim menu = NuovoMenu()
        Dim frm = Apri(menu)
        Dim cle = frm.oCleCofe
        Dim ds As DataSet = Nothing
        ' The full load asks Business File for the states first: refused here, the licence data being absent.
        Assert.False(cle.ApriConsole(2026, "A", "", "ZZZ", 0, 999999999, 0, 999999999, #1/1/2026#, #12/31/2026#, "$$$", "", "", "", CLEQQCOFE.TIPOLOGIA_CLIENTE_TUTTI_COD, ds))
        Assert.Contains("licenze insufficienti", Log(menu))
        ' The step after it: the documents of the filter (invoices, accounts 1000-1001) from the ERP tables.
        Assert.True(cle.oCldCofe.ApriDatiBusiness(Ditta, 2026, "A", "", "ZZZ", 0, 999999999, 1000, 1001, #1/1/2026#, #12/31/2026#, 0, "", CLEQQCOFE.TIPOLOGIA_CLIENTE_TUTTI_COD, cle.bModuloCOGEAttivo, ds))
        Dim dtt = ds.Tables(FRMQQCOFE.TESTA)
        Assert.Equal({10}, dtt.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("hh_numdoc"))).ToArray)
        Assert.Equal("Fatture immediate", dtt.Rows(0)("xx_tipork"))
        cle.dsShared = ds
        cle.AssociaEventiADsShared()
        frm.dsCofe = ds
        frm.CaricaGriglia()
        dtt.Rows(0)("hh_note") = "Consegna al magazzino 2"
        dtt.Rows(0)("hh_causale") = "Fornitura marzo"
        Assert.True(frm.Salva())
        Dim db = Esegui("SELECT hh_note, hh_causale FROM LANBERIA_FE_TestMag WHERE hh_Id_DatiGenerali = 1")
        Assert.Equal("Consegna al magazzino 2", db.Rows(0)("hh_note"))
        Assert.Equal("Fornitura marzo", db.Rows(0)("hh_causale"))
        Assert.Equal("", Esegui("SELECT hh_note FROM LANBERIA_FE_TestMag WHERE hh_Id_DatiGenerali = 2").Rows(0)(0))
        frm.Close()
    End Sub

    ' The order data of a received invoice (FRMDETTCIG): a row without the order number is refused, a full one saved.
    <Fact>
    Public Sub Cofe_DatiOrdineSenzaNumeroRifiutati()
        Dim menu = NuovoMenu()
        Dim frm = Apri(menu)
        frm.oCleCofe.idBusRifPerInsCig = 7
        Dim par As New CLE__CLDP
        Dim dlg As FRMDETTCIG = frm.NTSNewFormModal("FRMDETTCIG")
        Assert.True(dlg.Init(menu, par, Ditta, Nothing))
        dlg.InitEntity(frm.oCleCofe)
        dlg.Show()
        Application.DoEvents()
        Dim dtt = frm.oCleCofe.dsDatiOrdine.Tables(CLEQQCOFE.TABELLA_DATI_ORDINE)
        Dim dr = dtt.NewRow
        dr("Id_DatiGenerali") = 7
        dr("Id_DatiOrdineAcquisto") = 1
        dr("CodiceCIG") = "Z1A2B3C4D5"
        dtt.Rows.Add(dr)
        Assert.False(dlg.Salva())
        Assert.Contains("Nr. ordine obbligatorio", Log(menu))
        Assert.Equal(0, Esegui("SELECT * FROM LANBERIA_FE_DatiOrdineAcq").Rows.Count)
        dr("IdDocumento") = "ORD-55"
        Assert.True(dlg.Salva())
        Dim db = Esegui("SELECT Id_DatiGenerali, IdDocumento, CodiceCig FROM LANBERIA_FE_DatiOrdineAcq")
        Assert.Equal(7, CInt(db.Rows(0)("Id_DatiGenerali")))
        Assert.Equal("ORD-55", db.Rows(0)("IdDocumento"))
        Assert.Equal("Z1A2B3C4D5", db.Rows(0)("CodiceCig"))
        dlg.Close()
        Assert.Equal("1", par.strPar1)
        frm.Close()
    End Sub

    ' Attachments (FRMALLEGAT's data): a new row is numbered and marked manual by the column hook; one attached
    ' automatically can't be deleted.
    <Fact>
    Public Sub Cofe_AllegatoNuovoNumeratoAutomaticoNonCancellabile()
        Esegui("INSERT INTO LANBERIA_FE_Allegati (ID_DatiGenerali, ID_Allegati, NomeAttachment, Manuale, DaPrimaNota) VALUES (5, 3, 'ddt.pdf', 'N', 'N')")
        Dim menu = NuovoMenu()
        Dim cle = Apri(menu).oCleCofe
        cle.idBusRifPerInsCig = 5
        Assert.True(cle.DatiAllegati_Apri())
        Dim dtt = cle.dsDatiAllegati.Tables(CLEQQCOFE.TABELLA_DATI_ALLEGATI)
        Dim dr = dtt.NewRow
        dtt.Rows.Add(dr)
        dr("NomeAttachment") = "contratto.pdf"
        Assert.Equal(4, CInt(dr("ID_Allegati")))
        Assert.Equal(5, CInt(dr("ID_DatiGenerali")))
        Assert.Equal("S", dr("Manuale"))
        Assert.False(cle.DatiAllegati_TestPreCancella(dtt.Select("ID_Allegati = 3")(0)))
        Assert.Contains("solo i documenti inseriti manualmente", Log(menu))
        Assert.True(cle.DatiAllegati_TestPreCancella(dr))
    End Sub

End Class

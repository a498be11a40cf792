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

    ' The actions dialog (FRMAZIONI) opened and left on Esci: a later message of the console's entity is shown once,
    ' by the console, not again by the closed dialog.
    <Fact>
    Public Sub Cofe_AzioniChiusoNonRipeteIMessaggi()
        Esegui("INSERT INTO LANBERIA_FE_Allegati (ID_DatiGenerali, ID_Allegati, NomeAttachment, Manuale, DaPrimaNota) VALUES (5, 3, 'ddt.pdf', 'N', 'N')")
        Dim menu = NuovoMenu()
        Dim frm = Apri(menu)
        Dim dlg As FRMAZIONI = frm.NTSNewFormModal("FRMAZIONI")
        Assert.True(dlg.Init(menu, New CLE__CLDP With {.strPar1 = "IMP", .dPar1 = 1}, Ditta, Nothing))
        dlg.InitEntity(frm.oCleCofe)
        dlg.Show()
        Application.DoEvents()
        dlg.cmdEsci_Click(dlg.cmdEsci, EventArgs.Empty)
        Dim cle = frm.oCleCofe
        cle.idBusRifPerInsCig = 5
        Assert.True(cle.DatiAllegati_Apri())
        Assert.False(cle.DatiAllegati_TestPreCancella(cle.dsDatiAllegati.Tables(CLEQQCOFE.TABELLA_DATI_ALLEGATI).Rows(0)))
        Assert.Equal(1, Log(menu).Split({"solo i documenti inseriti manualmente"}, StringSplitOptions.None).Length - 1)
        frm.Close()
    End Sub

    ' An e-invoice added by hand is filed under the ERP type of its TipoDocumento: the integrations TD17-TD22 as 'L'.
    <Fact>
    Public Sub Cofe_AggiuntaManualeTipoDocumentoIntegrazione()
        Dim cle = Apri(NuovoMenu()).oCleCofe
        Assert.Equal({"A", "L", "L"}, {"TD01", "TD17", "TD22"}.Select(Function(td) cle.DecodificaInversaTipork(td)).ToArray)
    End Sub

    ' The ERP's sales documents of March: invoice 20 to ALFA SRL (recipient code ABC1234, a line at 22% and one at 10%,
    ' one instalment by bank transfer) and invoice 21 to a customer whose VAT number starts with 8, which the search rejects.
    Private Shared Sub FattureDaImportare()
        Esegui("INSERT INTO tabtpbf (codditt, tb_codtpbf, tb_destpbf) VALUES (@p0, 1, 'Fattura')", Ditta)
        Esegui("INSERT INTO LANBERIA_FE_Map_TipiDocumento (codditt, hh_tipork, hh_tipobf, hh_tipo_doc_fe, hh_dt_ini_val, hh_dt_fine_val) VALUES (@p0, 'A', 0, 'TD01', '2019-01-01', '2099-12-31')", Ditta)
        Esegui("INSERT INTO LANBERIA_FE_Map_ModalitaPagamento (ID_TipoPagamento, ID_CodicePagamento, ModalitaPagamento) VALUES (1, 0, 'MP05')")
        Esegui("INSERT INTO tabciva (codditt, tb_codciva, tb_desciva, tb_aliq) VALUES (@p0, 22, 'IVA 22%', 22), (@p0, 10, 'IVA 10%', 10)", Ditta)
        Esegui("INSERT INTO tabpaga (codditt, tb_codpaga, tb_despaga, tb_tippaga) VALUES (@p0, 1, 'Bonifico 30 gg', 1)", Ditta)
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_persfg, an_pariva, an_codfis, an_coduffpa, an_indir, an_cap, an_citta, an_prov) VALUES " &
               "(@p0, 1101, 'ALFA SRL', 'G', '01234567897', '01234567897', 'ABC1234', 'Via Roma 1', '20100', 'Milano', 'MI'), " &
               "(@p0, 1102, 'CIRCOLO BETA', 'G', '80012345678', '80012345678', '', 'Via Po 2', '10100', 'Torino', 'TO')", Ditta)
        Esegui("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_tipobf, tm_codpaga, tm_totdoc, tm_impsca_1, tm_datsca_1, tm_tippaga_1) VALUES " &
               "(@p0, 'A', 2026, 'A', 20, 1101, '2026-03-10', 1, 1, 354, 354, '2026-04-09', 1), (@p0, 'A', 2026, 'A', 21, 1102, '2026-03-12', 1, 1, 122, 122, '2026-04-11', 1)", Ditta)
        Esegui("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_descr, mm_quant, mm_prezzo, mm_valore, mm_codiva) VALUES " &
               "(@p0, 'A', 2026, 'A', 20, 1, 'Consulenza', 2, 100, 200, 22), (@p0, 'A', 2026, 'A', 20, 2, 'Manuale tecnico', 1, 100, 100, 10), (@p0, 'A', 2026, 'A', 21, 1, 'Quota', 1, 100, 100, 22)", Ditta)
    End Sub

    ' The invoice structure of the console's id made into the FatturaPA 1.2.1 file and validated as 052 does; its root.
    Private Shared Function FileXml(cle As CLEQQCOFE, id As Integer) As System.Xml.Linq.XElement
        Dim fattura As FattElettrScambio.FatturaElettronicaType = Nothing
        Dim strErr As String = ""
        Assert.True(cle.CreazioneStrutturaDatiFattElettr(id, fattura, strErr), strErr)
        Dim par As New Lanveren.BusinessObject.GestoreFramework.ClsFE_Parametri With {
            .Tramisttente_IdPaese = "IT", .Tramisttente_IdCodice = "09876543210", .Cedente_IdPaese = "IT", .Cedente_IdCodice = "09876543210",
            .Cedente_Denominazione = "DEMO SRL", .Cedente_RegimeFiscale = "RF01", .Cedente_Indirizzo = "Via Dante 3", .Cedente_Cap = "20121",
            .Cedente_Comune = "Milano", .Cedente_Nazione = "IT", .Cedente_Rea_Presente = False}
        Dim sdk As New Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk
        Dim flags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        Dim args As Object() = {fattura, par, Nothing, ""}
        Assert.True(CBool(GetType(Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk).GetMethod("CreazioneOggettoFatturazioneElettronica", flags, Nothing,
            {GetType(FattElettrScambio.FatturaElettronicaType), par.GetType, GetType(FattElettr_1_2_1.FatturaElettronicaType).MakeByRefType, GetType(String).MakeByRefType}, Nothing).Invoke(sdk, args)), CStr(args(3)))
        CType(args(2), FattElettr_1_2_1.FatturaElettronicaType).FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio = "00001"
        Dim tipoXml = GetType(Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk).GetNestedType("enumTipoXml", Reflection.BindingFlags.NonPublic)
        Dim scrivi As Object() = {[Enum].Parse(tipoXml, "FINALE"), GetType(FattElettr_1_2_1.FatturaElettronicaType), args(2), "IT09876543210_00001.xml", Nothing, ""}
        Assert.True(CBool(GetType(Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk).GetMethod("ScriviFileXml", flags, Nothing,
            {tipoXml, GetType(Type), GetType(Object), GetType(String), GetType(String).MakeByRefType, GetType(String).MakeByRefType}, Nothing).Invoke(sdk, scrivi)), CStr(scrivi(5)))
        Dim path = CStr(scrivi(4))
        ' 052 reads the schemas beside the core library, which the test runner runs from a copy of its own.
        Dim strXsd As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(Lanveren.BusinessObject.GestoreFramework.ClsXml).Assembly.Location), "Xsd")
        IO.Directory.CreateDirectory(strXsd)
        For Each f As String In IO.Directory.GetFiles(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Xsd"))
            If Not IO.File.Exists(IO.Path.Combine(strXsd, IO.Path.GetFileName(f))) Then IO.File.Copy(f, IO.Path.Combine(strXsd, IO.Path.GetFileName(f)))
        Next
        Try
            Dim xsd As New Lanveren.BusinessObject.GestoreFramework.ClsXml
            Assert.True(xsd.ValidazioneXml(path, xsd.XsdFatturaElettronica_v1_2_1, strErr), strErr)
            Return System.Xml.Linq.XDocument.Load(path).Root
        Finally
            IO.File.Delete(path)
        End Try
    End Function

    ' Importa as the toolbar opens it (FRMIMPORT on the console's entity): Ricerca on March, then Conferma.
    Private Shared Function Importa(menu As CLE__MENU, frm As FRMQQCOFE) As FRMIMPORT
        Dim imp As FRMIMPORT = frm.NTSNewFormModal("FRMIMPORT")
        imp.InitEntity(frm.oCleCofe)
        Assert.True(imp.Init(menu, New CLE__CLDP, Ditta))
        imp.Show()
        Application.DoEvents()
        imp.edAnno.Text = "2026"
        imp.edDaData.Text = "2026-03-01"
        imp.edAData.Text = "2026-03-31"
        Assert.True(imp.Ricerca(), Log(menu))
        imp.Conferma()
        Return imp
    End Function

    ' Importa: the search lists the invoice to bring in and the rejected one with its reason; Conferma brings the
    ' invoice into the console with its e-invoice data.
    <Fact>
    Public Sub Cofe_ImportaRicercaEConferma()
        FattureDaImportare()
        Dim menu = NuovoMenu()
        Dim frm = Apri(menu)
        Dim imp = Importa(menu, frm)
        Dim ric = imp.dsRicerca.Tables(FRMIMPORT.IMP_RICERCA)
        Assert.Equal({20}, ric.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("tm_numdoc"))).ToArray)
        Assert.Equal("TD01", ric.Rows(0)("hh_TD"))
        Assert.Equal("ALFA SRL", ric.Rows(0)("xx_ragsoc"))
        Dim scarti = imp.dsRicerca.Tables(FRMIMPORT.IMP_SCARTI)
        Assert.Equal({21}, scarti.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ic_numdoc"))).ToArray)
        Assert.StartsWith("E007 - Documento con P.Iva/Cod.Fisc. non correttamente valorizzati", CStr(scarti.Rows(0)("ic_ScartoDesc")))
        imp.Close()
        ' The console lists the invoice (the step after its licence check), with its e-invoice data.
        Dim ds As DataSet = Nothing
        Assert.True(frm.oCleCofe.oCldCofe.ApriDatiBusiness(Ditta, 2026, "A", "", "ZZZ", 0, 999999999, 0, 999999999, #1/1/2026#, #12/31/2026#, 0, "", CLEQQCOFE.TIPOLOGIA_CLIENTE_TUTTI_COD, False, ds))
        Dim dtt = ds.Tables(FRMQQCOFE.TESTA)
        Assert.Equal({20}, dtt.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("hh_numdoc"))).ToArray)
        Assert.Equal(354D, CDec(dtt.Rows(0)("hh_xxtotdoc")))
        Dim id = CInt(dtt.Rows(0)("hh_Id_DatiGenerali"))
        Dim dg = Esegui("SELECT TipoDocumento, Numero, ClienteCodiceDestinatario, ClienteDenominazione, ImportoTotaleDocumento FROM LANBERIA_FE_DatiGenerali WHERE ID_DatiGenerali = @p0", id).Rows(0)
        Assert.Equal({"TD01", "20/A", "ABC1234", "ALFA SRL"}, {dg(0), dg(1), dg(2), dg(3)})
        Assert.Equal(354D, CDec(dg(4)))
        Assert.Equal({"Consulenza", "Manuale tecnico"}, Esegui("SELECT Descrizione FROM LANBERIA_FE_DettLinee WHERE ID_DatiGenerali = @p0 ORDER BY NumeroLinea", id).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray)
        Assert.Equal("MP05", Esegui("SELECT ModalitaPagamento FROM LANBERIA_FE_DettPagamento WHERE ID_DatiGenerali = @p0", id).Rows(0)(0))
        frm.Close()
    End Sub

    ' Importa: "Conferma scelta" with no document ticked says so and keeps the window with its search open.
    <Fact>
    Public Sub Cofe_ImportaConfermaSenzaSelezioneRestaAperto()
        FattureDaImportare()
        Dim menu = NuovoMenu()
        Dim frm = Apri(menu)
        Dim imp As FRMIMPORT = frm.NTSNewFormModal("FRMIMPORT")
        imp.InitEntity(frm.oCleCofe)
        Assert.True(imp.Init(menu, New CLE__CLDP, Ditta))
        imp.Show()
        Application.DoEvents()
        imp.edAnno.Text = "2026"
        Assert.True(imp.Ricerca(), Log(menu))
        For Each r As DataRow In imp.dsRicerca.Tables(FRMIMPORT.IMP_RICERCA).Rows
            r("tm_selezionato") = "N"
        Next
        imp.cmdConferma_Click(imp.cmdConferma, EventArgs.Empty)
        Application.DoEvents()
        Assert.Contains("Non ci sono documenti selezionati", Log(menu))
        Assert.True(imp.Visible)
        Assert.Equal(1, imp.dsRicerca.Tables(FRMIMPORT.IMP_RICERCA).Rows.Count)
        imp.Close()
        frm.Close()
    End Sub

    ' The rejects of a search with the new numbering from 11 March: invoice 20 of the 10th is left out, invoice 21 of
    ' the 12th, neither imported nor rejected, is recorded as E099.
    <Fact>
    Public Sub Cofe_ScartiDallaDataNuovaNumerazione()
        FattureDaImportare()
        Dim cld = Apri(NuovoMenu()).oCleCofe.oCldCofe
        Dim ds As New DataSet
        Assert.True(cld.ApriScarti(1, Ditta, "A", 2026, "", "ZZZ", 0, 999999999, 0, 999999999, #3/1/2026#, #3/31/2026#, " And  ( f.tm_datdoc >= '20260311'   ) ", ds, cld.ApriDB(CLE__APP.DBTIPO.BD)))
        Assert.Equal({21}, ds.Tables(CLDQQCOFE.DT_IMPORT_SCARTI).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ic_numdoc"))).ToArray)
        Assert.StartsWith("E099", CStr(ds.Tables(CLDQQCOFE.DT_IMPORT_SCARTI).Rows(0)("ic_ScartoDesc")))
    End Sub

    ' Generating the XML (Simulazione from the toolbar) of the imported invoice: the run stops at Business File's
    ' e-invoice module check (it stays); behind it, the invoice the console built is written as the FatturaPA file.
    <Fact>
    Public Sub Cofe_SimulazioneGeneraXmlFattura()
        FattureDaImportare()
        Dim menu = NuovoMenu()
        Dim frm = Apri(menu)
        Importa(menu, frm).Close()
        Dim cle = frm.oCleCofe
        Dim ds As DataSet = Nothing
        Assert.True(cle.oCldCofe.ApriDatiBusiness(Ditta, 2026, "A", "", "ZZZ", 0, 999999999, 0, 999999999, #1/1/2026#, #12/31/2026#, 0, "", CLEQQCOFE.TIPOLOGIA_CLIENTE_TUTTI_COD, False, ds))
        cle.dsShared = ds
        cle.AssociaEventiADsShared()
        ' The toolbar's Simulazione, for each selected row (the console's states, which Business File gives, stay out).
        Dim dr = ds.Tables(FRMQQCOFE.TESTA).Rows(0)
        Dim ok As Boolean
        Assert.True(cle.CheckPrinotBeforeGeneraFE(True, Ditta, dr, True))
        Assert.True(cle.GenerazioneFatturaElettronica(True, False, dr, ok))
        Assert.False(ok)
        Dim id = CInt(dr("hh_Id_DatiGenerali"))
        Assert.Contains("Modulo fatturazione elettronica non abilitato", CStr(Esegui("SELECT hh_note FROM LANBERIA_FE_TestMag WHERE hh_Id_DatiGenerali = @p0", id).Rows(0)(0)))
        ' Behind the check: the FatturaPA 1.2.1 file of the invoice the console built.
        Dim root = FileXml(cle, id)
        Assert.Equal("FPR12", root.Attribute("versione").Value)
        Assert.Equal("ABC1234", root.Element("FatturaElettronicaHeader").Element("DatiTrasmissione").Element("CodiceDestinatario").Value)
        Dim body = root.Element("FatturaElettronicaBody")
        Dim beni = body.Element("DatiBeniServizi")
        Assert.Equal({"Consulenza", "Manuale tecnico"}, beni.Elements("DettaglioLinee").Select(Function(l) l.Element("Descrizione").Value).ToArray)
        Assert.Equal({"10.00:100.00:10.00", "22.00:200.00:44.00"}, beni.Elements("DatiRiepilogo").Select(Function(r) r.Element("AliquotaIVA").Value & ":" & r.Element("ImponibileImporto").Value & ":" & r.Element("Imposta").Value).ToArray)
        Assert.Equal("354.00", body.Element("DatiGenerali").Element("DatiGeneraliDocumento").Element("ImportoTotaleDocumento").Value)
        frm.Close()
    End Sub

    ' The imported invoice's first line subject to withholding (Ritenuta SI): the invoice built for the XML marks that
    ' line, and only that one.
    <Fact>
    Public Sub Cofe_RigaConRitenutaNellaFattura()
        FattureDaImportare()
        Dim menu = NuovoMenu()
        Dim frm = Apri(menu)
        Importa(menu, frm).Close()
        Dim id = CInt(Esegui("SELECT hh_Id_DatiGenerali FROM LANBERIA_FE_TestMag WHERE codditt = @p0 AND hh_numdoc = 20", Ditta).Rows(0)(0))
        Esegui("UPDATE LANBERIA_FE_DettLinee SET Ritenuta = 'SI' WHERE ID_DatiGenerali = @p0 AND NumeroLinea = 1", id)
        Dim fattura As FattElettrScambio.FatturaElettronicaType = Nothing
        Dim strErr As String = ""
        Assert.True(frm.oCleCofe.CreazioneStrutturaDatiFattElettr(id, fattura, strErr), strErr)
        Dim linee = fattura.FatturaElettronicaBody(0).DatiBeniServizi.DettaglioLinee
        Assert.Equal({True, False}, linee.Select(Function(l) l.RitenutaSpecified).ToArray)
        Assert.Equal(FattElettrScambio.RitenutaType.SI, linee(0).Ritenuta)
        frm.Close()
    End Sub

    ' The accounting of March: registration 7 of 16 March integrates the German supplier's service invoice 12 of 10 March
    ' (causal 50, mapped to TD17), 1000.00 at 22% in the purchase and the sales VAT register; the company's own account
    ' 1900. The ERP keeps the company's accounts (tabinsg).
    Private Shared Sub IntegrazioneDaPrimaNota()
        Esegui("UPDATE tabinsg SET tb_mod3_11 = 'S'")
        Esegui("DELETE FROM LANBERIA_FE_TabTipork; INSERT INTO LANBERIA_FE_TabTipork (hh_tipork, hh_descr, hh_isAutofattura) VALUES ('2', 'Autofatture/Integrazione', 'S')")
        Esegui("INSERT INTO LANBERIA_FE_Parametri (codditt, hh_anno, hh_codice, hh_valore) VALUES (@p0, 0, 'ContoClienteDitta', '1900')", Ditta)
        Esegui("INSERT INTO LANBERIA_FE_Map_TipiDocumento_Causali (Causale, TipoDocumento, Fatt_NC) VALUES (50, 'TD17', 'F')")
        Esegui("INSERT INTO tabcauc (codditt, tb_codcauc, tb_descauc, tb_tipreg) VALUES (@p0, 50, 'INTEGRAZIONE SERVIZI UE', 'A')", Ditta)
        Esegui("INSERT INTO tabciva (codditt, tb_codciva, tb_desciva, tb_aliq) VALUES (@p0, 22, 'IVA 22%', 22)", Ditta)
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo, an_persfg, an_pariva, an_codfis, an_coduffpa, an_indir, an_cap, an_citta, an_prov, an_estcodiso) VALUES " &
               "(@p0, 1900, 'DEMO SRL', 'C', 'G', '09876543210', '09876543210', 'KRRH6B9', 'Via Dante 3', '20121', 'Milano', 'MI', ''), " &
               "(@p0, 2001, 'SOFTWARE GMBH', 'F', 'G', '123456789', '', '', 'Hauptstrasse 5', '10115', 'Berlin', '', 'DE')", Ditta)
        Esegui("INSERT INTO prinot (codditt, pn_datreg, pn_numreg, pn_riga, pn_causale, pn_conto, pn_darave, pn_importo, pn_codiva, pn_imponib, pn_numdoc, pn_datdoc) VALUES " &
               "(@p0, '2026-03-16', 7, 1, 50, 2001, 'A', -1000, 0, 0, 12, '2026-03-10'), (@p0, '2026-03-16', 7, 2, 50, 60010001, 'D', 1000, 0, 0, 12, '2026-03-10'), " &
               "(@p0, '2026-03-16', 7, 3, 50, 20010001, 'D', 220, 22, 1000, 12, '2026-03-10'), (@p0, '2026-03-16', 7, 4, 50, 30010001, 'A', -220, 22, -1000, 12, '2026-03-10')", Ditta)
        Esegui("INSERT INTO moviva (codditt, mi_datreg, mi_numreg, mi_riga, mi_tregiva, mi_codiva, mi_aliqiva, mi_imponib, mi_importo) VALUES " &
               "(@p0, '2026-03-16', 7, 1, 'A', 22, 22, 1000, 220), (@p0, '2026-03-16', 7, 2, 'V', 22, 22, 1000, 220)", Ditta)
    End Sub

    ' Importa from the accounting: the TD17 registration is listed and brought in with its date, total and supplier; its
    ' e-invoice has the supplier as seller, the company as customer, the VAT rows and the related invoice, and its file is valid.
    <Fact>
    Public Sub Cofe_ImportaIntegrazioneDaPrimaNota()
        IntegrazioneDaPrimaNota()
        Dim menu = NuovoMenu()
        Dim frm = Apri(menu)
        Dim imp = Importa(menu, frm)
        Dim ric = imp.dsRicerca.Tables(FRMIMPORT.IMP_RICERCA)
        Assert.True(ric.Rows.Count = 1, Log(menu))
        Assert.Equal({"TD17"}, ric.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("hh_TD"))).ToArray)
        imp.Close()
        Dim ds As DataSet = Nothing
        Dim cle = frm.oCleCofe
        Assert.True(cle.oCldCofe.ApriDatiBusiness(Ditta, 2026, "%", "", "ZZZ", 0, 999999999, 0, 999999999, #1/1/2026#, #12/31/2026#, 0, "", CLEQQCOFE.TIPOLOGIA_CLIENTE_TUTTI_COD, False, ds))
        Assert.True(ds.Tables(FRMQQCOFE.TESTA).Rows.Count = 1, Log(menu))
        Dim dr = ds.Tables(FRMQQCOFE.TESTA).Rows(0)
        Assert.Equal({"16/03/2026", "1220", "2001", "SOFTWARE GMBH", "TD17", "Autofatture/Integrazione", "P"},
                     {CDate(dr("hh_xxdatdoc")).ToString("dd/MM/yyyy"), CDec(dr("hh_xxtotdoc")).ToString("0.##"), CStr(dr("hh_contopn")), CStr(dr("xx_desc_contopn")), CStr(dr("xx_tipo_documento")), CStr(dr("xx_tipork")), CStr(dr("xx_tipo"))})
        Dim id = CInt(dr("hh_Id_DatiGenerali"))
        Dim root = FileXml(cle, id)
        Dim header = root.Element("FatturaElettronicaHeader")
        Assert.Equal({"DE", "123456789", "SOFTWARE GMBH"}, {header.Element("CedentePrestatore").Element("DatiAnagrafici").Element("IdFiscaleIVA").Element("IdPaese").Value,
                     header.Element("CedentePrestatore").Element("DatiAnagrafici").Element("IdFiscaleIVA").Element("IdCodice").Value,
                     header.Element("CedentePrestatore").Element("DatiAnagrafici").Element("Anagrafica").Element("Denominazione").Value})
        Assert.Equal("DEMO SRL", header.Element("CessionarioCommittente").Element("DatiAnagrafici").Element("Anagrafica").Element("Denominazione").Value)
        Dim body = root.Element("FatturaElettronicaBody")
        Assert.Equal("TD17", body.Element("DatiGenerali").Element("DatiGeneraliDocumento").Element("TipoDocumento").Value)
        Assert.Equal({"12", "2026-03-10"}, {body.Element("DatiGenerali").Element("DatiFattureCollegate").Element("IdDocumento").Value, body.Element("DatiGenerali").Element("DatiFattureCollegate").Element("Data").Value})
        Assert.Equal({"22.00:1000.00:220.00"}, body.Element("DatiBeniServizi").Elements("DatiRiepilogo").Select(Function(r) r.Element("AliquotaIVA").Value & ":" & r.Element("ImponibileImporto").Value & ":" & r.Element("Imposta").Value).ToArray)
        frm.Close()
    End Sub

    ' A public administration's invoice whose first line comes from its order 5 with a CIG: Conferma stores the order
    ' section with that CIG and the check before archiving passes; a rebuild without "dati bollo" keeps a stamp changed in the console.
    <Fact>
    Public Sub Cofe_ImportaDatiOrdineCigERielaborazioneSenzaBollo()
        FattureDaImportare()
        Esegui("UPDATE anagra SET an_coduffpa = 'UFABCD' WHERE codditt = @p0 AND an_conto = 1101", Ditta)
        Esegui("INSERT INTO testord (codditt, td_tipork, td_anno, td_serie, td_numord, td_conto, td_datord, td_cig) VALUES (@p0, 'R', 2026, 'A', 5, 1101, '2026-02-20', 'Z1A2B3C4D5')", Ditta)
        Esegui("UPDATE movmag SET mm_ortipo = 'R', mm_oranno = 2026, mm_orserie = 'A', mm_ornum = 5, mm_orriga = 1 WHERE codditt = @p0 AND mm_numdoc = 20 AND mm_riga = 1", Ditta)
        Dim menu = NuovoMenu()
        Dim frm = Apri(menu)
        Importa(menu, frm).Close()
        Dim cle = frm.oCleCofe
        Dim ds As DataSet = Nothing
        Assert.True(cle.oCldCofe.ApriDatiBusiness(Ditta, 2026, "A", "", "ZZZ", 0, 999999999, 0, 999999999, #1/1/2026#, #12/31/2026#, 0, "", CLEQQCOFE.TIPOLOGIA_CLIENTE_TUTTI_COD, False, ds))
        Dim dr = ds.Tables(FRMQQCOFE.TESTA).Rows(0)
        Dim id = CInt(dr("hh_Id_DatiGenerali"))
        Assert.Equal("S", dr("hh_Obbl_CIG"))
        Dim ord = Esegui("SELECT IdDocumento, CodiceCIG FROM LANBERIA_FE_DatiOrdineAcq WHERE Id_DatiGenerali = @p0", id)
        Assert.Equal({"5/A", "Z1A2B3C4D5"}, {ord.Rows(0)(0), ord.Rows(0)(1)})
        Assert.Equal({1}, Esegui("SELECT RiferimentoNumeroLinea FROM LANBERIA_FE_RifNuLinOrdAcq WHERE Id_DatiGenerali = @p0", id).Rows.Cast(Of DataRow).Select(Function(r) CInt(r(0))).ToArray)
        Dim strErr As String = ""
        Assert.True(cle.TestPreArchivia(dr, strErr), strErr)
        ' The stamp chosen in the console and saved, then the rebuild as FRMRIELAB hands it on (order data only).
        cle.dsShared = ds
        cle.AssociaEventiADsShared()
        frm.dsCofe = ds
        frm.CaricaGriglia()
        dr("hh_xxbollo") = 2D
        Assert.True(frm.Salva())
        Assert.True(cle.AggiornaDatiFatture(True, False, {dr}), Log(menu))
        Assert.Equal(2D, CDec(Esegui("SELECT hh_xxbollo FROM LANBERIA_FE_TestMag WHERE hh_Id_DatiGenerali = @p0", id).Rows(0)(0)))
        Assert.Equal(2D, CDec(Esegui("SELECT ImportoBollo FROM LANBERIA_FE_DatiGenerali WHERE ID_DatiGenerali = @p0", id).Rows(0)(0)))
        Assert.Equal("Z1A2B3C4D5", Esegui("SELECT CodiceCIG FROM LANBERIA_FE_DatiOrdineAcq WHERE Id_DatiGenerali = @p0", id).Rows(0)(0))
        frm.Close()
    End Sub

    ' Two users search at once: the first's search, still open, has taken id 1 and logged a rejected document; the
    ' second waits for it and takes the next id, so its rejects are its own.
    <Fact>
    Public Sub Cofe_RicercheContemporaneeIdDistinti()
        FattureDaImportare()
        Dim cld = Apri(NuovoMenu()).oCleCofe.oCldCofe
        Dim ds As New DataSet, strLog As String = "", instid As Integer
        Using c As New SqlClient.SqlConnection(Connessione)
            c.Open()
            Dim tr = c.BeginTransaction
            Call New SqlClient.SqlCommand("INSERT INTO LANBERIA_FE_CheckImport (ic_instid, codditt, ic_tipork, ic_anno, ic_serie, ic_numdoc) VALUES (1, 'DEMO', 'A', 2026, 'A', 77)", c, tr).ExecuteNonQuery()
            Dim t = Threading.Tasks.Task.Delay(1000).ContinueWith(Sub(x) tr.Commit())
            Assert.True(cld.RicercaFattureDaInserire(False, Ditta, 2026, "A", "", "ZZZ", 0, 999999999, 0, 999999999, #3/1/2026#, #3/31/2026#, 0, 999999999, #3/1/2026#, #3/31/2026#, False, "", ds, strLog, instid))
            t.Wait()
        End Using
        Assert.Equal(2, instid)
        Assert.Equal({21}, ds.Tables(CLDQQCOFE.DT_IMPORT_SCARTI).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ic_numdoc"))).ToArray)
    End Sub

    ' A stamp changed in the console whose save fails (another user's save holds the table): the change stays
    ' pending, so the next Salva stores it.
    <Fact>
    Public Sub Cofe_BolloNonSalvatoRestaDaSalvare()
        Fatture()
        Dim frm = Apri(NuovoMenu())
        Dim cle = frm.oCleCofe
        Dim ds As DataSet = Nothing
        Assert.True(cle.oCldCofe.ApriDatiBusiness(Ditta, 2026, "A", "", "ZZZ", 0, 999999999, 1000, 1001, #1/1/2026#, #12/31/2026#, 0, "", CLEQQCOFE.TIPOLOGIA_CLIENTE_TUTTI_COD, cle.bModuloCOGEAttivo, ds))
        ' The invoice's state, which Business File gives behind its licence check: imported.
        ds.Tables(FRMQQCOFE.TESTA).Columns.Add(New DataColumn("xx_stato", GetType(String)) With {.DefaultValue = "IMP"})
        cle.dsShared = ds
        cle.AssociaEventiADsShared()
        frm.dsCofe = ds
        frm.CaricaGriglia()
        Using c As New SqlClient.SqlConnection(Connessione)
            c.Open()
            Using tr = c.BeginTransaction
                Assert.False(cle.SetBollo(False, 1, "IMP", 2D))
            End Using
        End Using
        Assert.True(frm.Salva())
        Assert.Equal(1, Esegui("SELECT * FROM LANBERIA_FE_TestMag WHERE hh_Id_DatiGenerali = 1 AND hh_xxbollo = 2").Rows.Count)
        frm.Close()
    End Sub

End Class

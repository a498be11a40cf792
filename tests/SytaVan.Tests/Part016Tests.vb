Imports System.IO

''' <summary>016 (NSO order console FRMQQCNSO) through its form and entity as the host opens them.</summary>
Public Class Part016Tests

    ' An NSO order of buyer UFABCD (VAT IT01234567890) to supplier IT09876543210, two lines and a CUP.
    Private Const Ordine As String =
"<sh:StandardBusinessDocument xmlns:sh=""http://www.unece.org/cefact/namespaces/StandardBusinessDocumentHeader"">" &
"<sh:StandardBusinessDocumentHeader><sh:HeaderVersion>1.0</sh:HeaderVersion><sh:Sender><sh:Identifier Authority=""iso6523-actorid-upis"">0201:UFABCD</sh:Identifier></sh:Sender>" &
"<sh:DocumentIdentification><sh:Standard>urn:oasis:names:specification:ubl:schema:xsd:Order-2</sh:Standard><sh:TypeVersion>2.1</sh:TypeVersion><sh:InstanceIdentifier>x1</sh:InstanceIdentifier><sh:Type>Order</sh:Type><sh:CreationDateAndTime>2026-12-14T10:00:00</sh:CreationDateAndTime></sh:DocumentIdentification></sh:StandardBusinessDocumentHeader>" &
"<Order xmlns=""urn:oasis:names:specification:ubl:schema:xsd:Order-2"" xmlns:cac=""urn:oasis:names:specification:ubl:schema:xsd:CommonAggregateComponents-2"" xmlns:cbc=""urn:oasis:names:specification:ubl:schema:xsd:CommonBasicComponents-2"">" &
"<cbc:ID>ORD-7</cbc:ID><cbc:IssueDate>2026-12-10</cbc:IssueDate><cbc:OrderTypeCode>220</cbc:OrderTypeCode>" &
"<cac:OriginatorDocumentReference><cbc:ID>CIG123</cbc:ID></cac:OriginatorDocumentReference>" &
"<cac:AdditionalDocumentReference><cbc:ID>CUP9</cbc:ID><cbc:DocumentType>CUP</cbc:DocumentType></cac:AdditionalDocumentReference>" &
"<cac:BuyerCustomerParty><cac:Party><cbc:EndpointID schemeID=""0201"">UFABCD</cbc:EndpointID><cac:PartyName><cbc:Name>ASL Uno</cbc:Name></cac:PartyName><cac:PartyTaxScheme><cbc:CompanyID>IT01234567890</cbc:CompanyID><cac:TaxScheme><cbc:ID>VAT</cbc:ID></cac:TaxScheme></cac:PartyTaxScheme></cac:Party></cac:BuyerCustomerParty>" &
"<cac:SellerSupplierParty><cac:Party><cbc:EndpointID schemeID=""9906"">IT09876543210</cbc:EndpointID></cac:Party></cac:SellerSupplierParty>" &
"<cac:AccountingCustomerParty><cac:Party><cbc:EndpointID schemeID=""0201"">UFABCD</cbc:EndpointID></cac:Party></cac:AccountingCustomerParty>" &
"<cac:AnticipatedMonetaryTotal><cbc:LineExtensionAmount currencyID=""EUR"">150.00</cbc:LineExtensionAmount><cbc:PayableAmount currencyID=""EUR"">183.00</cbc:PayableAmount></cac:AnticipatedMonetaryTotal>" &
"<cac:OrderLine><cac:LineItem><cbc:ID>1</cbc:ID><cbc:Quantity unitCode=""C62"">10</cbc:Quantity><cbc:LineExtensionAmount currencyID=""EUR"">100.00</cbc:LineExtensionAmount><cac:Delivery><cac:RequestedDeliveryPeriod><cbc:EndDate>2026-12-20</cbc:EndDate></cac:RequestedDeliveryPeriod></cac:Delivery><cac:Price><cbc:PriceAmount currencyID=""EUR"">10</cbc:PriceAmount></cac:Price><cac:Item><cbc:Name>Guanti</cbc:Name></cac:Item></cac:LineItem></cac:OrderLine>" &
"<cac:OrderLine><cac:LineItem><cbc:ID>2</cbc:ID><cbc:Quantity unitCode=""C62"">5</cbc:Quantity><cbc:LineExtensionAmount currencyID=""EUR"">50.00</cbc:LineExtensionAmount><cac:Price><cbc:PriceAmount currencyID=""EUR"">10</cbc:PriceAmount></cac:Price><cac:Item><cbc:Name>Mascherine</cbc:Name></cac:Item></cac:LineItem></cac:OrderLine>" &
"</Order></sh:StandardBusinessDocument>"

    ' The console as the host creates it (RunChild -> Init); its Load, where the NSO module licence is checked, is not run.
    Private Function ApriConsole(ByVal menu As CLE__MENU) As FRMQQCNSO
        ' Replaces the company row so exactly one exists, with VAT 09876543210, which matches the
        ' order's supplier endpoint IT09876543210 apart from its prefix.
        Esegui("DELETE FROM tabanaz WHERE codditt = @p0; INSERT INTO tabanaz (codditt, tb_azrags, tb_azpiva) VALUES (@p0, 'DEMO SRL', '09876543210')", Ditta)
        Dim frm As FRMQQCNSO = menu.NTSNewForm("SytaVan", "FRMQQCNSO", "BNQQCNSO", Nothing, Ditta)
        Assert.NotNull(frm)
        Return frm
    End Function

    ' The order read from its file is stored with its lines and references, found by the console's filter,
    ' closed at balance and reopened.
    <Fact>
    Public Sub Cnso_ImportaFiltraChiudiRiapri()
        ' Customer 3001 has the buyer's VAT number 01234567890, so DeterminaDatiBusiness can
        ' resolve the buyer to it, as the assertion on conto expects.
        Esegui("INSERT INTO anagra (codditt, an_conto, an_tipo, an_descr1, an_pariva) VALUES (@p0, 3001, 'C', 'ASL UNO', '01234567890')", Ditta)
        Dim menu = NuovoMenu()
        Dim frm = ApriConsole(menu)
        ' The ids start at 0 and are filled by InsertXML_NSO, and the Finally block uses them to
        ' delete what was stored.
        Dim conto As Integer = 0, idSbd As Integer = 0, idNso As Integer = 0, err As String = ""
        Try
            Dim ent As CLEQQCNSO = frm.oCleCnso
            Dim docSBD As UBL_SBD.StandardBusinessDocument = Nothing, docOrdine As UBL_Ordine.OrderType = Nothing
            ' Parses the UTF-8 bytes of the order constant into the envelope header and the UBL
            ' order.
            Assert.True(ent.ocleBusf.NSO_GetObjDocumentAndOrder(ent.ocleBusf.GetUTF8ByteArray(Ordine), docSBD, docOrdine, ""))
            ' The supplier endpoint value from the order must pass the supplier check, and err is
            ' shown on failure.
            Assert.True(ent.NSO_ControlloValiditaDatiFornitore(docOrdine.SellerSupplierParty.Party.EndpointID.Value, err), err)
            ent.DeterminaDatiBusiness("IT01234567890", "IT01234567890", conto, docOrdine.BuyerCustomerParty, err, "")
            Assert.Equal(3001, conto)
            ' The first insert stores the order and returns its ids, while the second, with the
            ' same file name and content, must be refused.
            Assert.True(ent.InsertXML_NSO(docSBD, docOrdine, "ordine7", "MAN", 0, "test", New Date(2026, 12, 14), conto, conto, idSbd, idNso, err), err)
            Assert.False(ent.InsertXML_NSO(docSBD, docOrdine, "ordine7", "MAN", 0, "test", New Date(2026, 12, 14), conto, conto, idSbd, idNso, err))
            ' One row per OrderLine element, so two lines give two rows.
            Assert.Equal(2, Esegui("SELECT * FROM LANBERIA_NSO_Order_Line WHERE codditt = @p0 AND ol_id_nso = @p1", Ditta, idNso).Rows.Count)

            ' The filter field is found by name in the control tree, and 'D-7', a part of ORD-7,
            ' finds its single order.
            CType(frm.Controls.Find("edIdOrdine", True)(0), Control).Text = "D-7"
            Assert.True(frm.LeggiOrdiniNSO())
            Dim dtt = frm.dsNso.Tables("LANBERIA_NSO_Order")
            Dim r = dtt.Rows.Cast(Of DataRow).Single
            ' The client name is the description of account 3001, the CIG comes from
            ' OriginatorDocumentReference, the reference type from the
            ' AdditionalDocumentReference's DocumentType, and the amount is the line total 100 +
            ' 50 = 150, not the payable 183.
            Assert.Equal("ASL UNO", r("xx_cliente"))
            Assert.Equal("CIG123", r("or_originator_document_reference_id"))
            Assert.Equal("CUP", r("xx_tipo_reference"))
            Assert.Equal(150D, CDec(r("or_tax_exclusive_amountt")))
            ' 'ORD-70' is longer than the order id, so the same filter finds nothing.
            CType(frm.Controls.Find("edIdOrdine", True)(0), Control).Text = "ORD-70"
            Assert.True(frm.LeggiOrdiniNSO())
            Assert.Empty(frm.dsNso.Tables("LANBERIA_NSO_Order").Rows)

            CType(frm.Controls.Find("edIdOrdine", True)(0), Control).Text = "ORD-7"
            Assert.True(frm.LeggiOrdiniNSO())
            ' The first row is focused before the toolbar click so the balance action has a
            ' current order, which it sets to state 4, shown as Chiuso a saldo.
            frm.grvNso.FocusedRowHandle = 0
            frm.tlbViewSetStatoSaldo.PerformClick()
            Assert.Equal(4, CInt(Esegui("SELECT or_id_stato FROM LANBERIA_NSO_Order WHERE codditt = @p0 AND or_id_nso = @p1", Ditta, idNso).Rows(0)(0)))
            Assert.Equal("Chiuso a saldo", frm.grvNso.NTSGetCurrentDataRow()("xx_descrizione_stato"))
            ' Restoring the state brings the stored order back to state 1.
            frm.tlbViewRipristinaStato_ItemClick(frm, Nothing)
            Assert.Equal(1, CInt(Esegui("SELECT or_id_stato FROM LANBERIA_NSO_Order WHERE codditt = @p0 AND or_id_nso = @p1", Ditta, idNso).Rows(0)(0)))
        Finally
            ' The database is shared by the tests: what this one stored goes.
            frm.oCleCnso.oCldCNSO.CallSpDelete(Ditta, idSbd, idNso, err)
            ' The customer inserted at the start is removed as well.
            Esegui("DELETE FROM anagra WHERE codditt = @p0 AND an_conto = 3001", Ditta)
        End Try
    End Sub

    ' A file whose order can't be archived (the archive is not active here) leaves no order behind; the log says why.
    <Fact>
    Public Sub Cnso_ImportSenzaArchiviazioneAnnullato()
        Dim menu = NuovoMenu()
        Dim frm = ApriConsole(menu)
        ' A fresh GUID-named temp folder keeps the file apart from other runs, and the order id
        ' becomes ORD-8 so it differs from ORD-7.
        Dim f As String = Path.Combine(Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid.ToString("N"))).FullName, "ordine8.xml")
        File.WriteAllText(f, Ordine.Replace("ORD-7", "ORD-8"))
        Dim idSbd As Integer = 0, idNso As Integer = 0, err As String = ""
        ' ImportNSO fails yet hands back a nonzero idNso: the id was taken, but no order or line
        ' rows remain under it.
        Assert.False(frm.oCleCnso.ImportNSO(f, CLEQQCNSO.ProviderImport.MAN, 0, Date.Today, "", idSbd, idNso, err))
        Assert.NotEqual(0, idNso)
        Assert.Empty(Esegui("SELECT * FROM LANBERIA_NSO_Order WHERE codditt = @p0 AND or_id = 'ORD-8'", Ditta).Rows)
        Assert.Empty(Esegui("SELECT * FROM LANBERIA_NSO_Order_Line WHERE codditt = @p0 AND ol_id_nso = @p1", Ditta, idNso).Rows)
        ' The NSO log keeps the failed attempt under that id with outcome ERRORE.
        Assert.Equal("ERRORE", Esegui("SELECT lg_esito FROM LANBERIA_NSO_Log WHERE lg_id_nso = @p0", idNso).Rows(0)(0))
    End Sub

    ' An order linked to the lines of a customer commitment can't be deleted; once unlinked it can.
    <Fact>
    Public Sub Cnso_OrdineCollegatoNonCancellabile()
        Esegui("INSERT INTO LANBERIA_NSO_Order (codditt, or_id_nso, or_id_sbd, or_id) VALUES (@p0, 51, 51, 'ORD-51')", Ditta)
        Esegui("INSERT INTO LANBERIA_NSO_OrderMovord (codditt, ot_id_nso, ot_id_sbd, ot_tipork, ot_anno, ot_serie, ot_numord, ot_riga) VALUES (@p0, 51, 51, 'R', 2026, ' ', 12, 1)", Ditta)
        Dim menu = NuovoMenu()
        Dim frm = ApriConsole(menu)
        Dim msg As String = ""
        ' chekDelete refuses the delete and names the linked document as year/series/number, with
        ' the blank series between the slashes.
        Assert.False(frm.oCleCnso.oCldCNSO.chekDelete(Ditta, 51, 51, msg))
        Assert.Contains("2026/ /12", msg)
        Esegui("DELETE FROM LANBERIA_NSO_OrderMovord WHERE codditt = @p0 AND ot_id_nso = 51", Ditta)
        ' With the link gone, the check passes and CallSpDelete removes the order row.
        Assert.True(frm.oCleCnso.oCldCNSO.chekDelete(Ditta, 51, 51, msg))
        Assert.True(frm.oCleCnso.oCldCNSO.CallSpDelete(Ditta, 51, 51, msg), msg)
        Assert.Empty(Esegui("SELECT * FROM LANBERIA_NSO_Order WHERE codditt = @p0 AND or_id_nso = 51", Ditta).Rows)
    End Sub

    ' An order whose buyer has only a fiscal code (no IT prefix) makes a new customer with that fiscal code and no VAT number.
    <Fact>
    Public Sub Cnso_ClienteNuovoDaCodiceFiscale()
        ' Ledger 1101 of type C and the parameters CreaClienteNSO = S and MastroCliente = 1101,
        ' stored at year 0, are the setup under which the unknown buyer becomes a new customer
        ' here.
        Esegui("INSERT INTO tabmast (codditt, tb_codmast, tb_desmast, tb_tipomast) VALUES (@p0, 1101, 'CLIENTI', 'C')", Ditta)
        Esegui("INSERT INTO LANBERIA_FE_Parametri (codditt, hh_anno, hh_codice, hh_valore) VALUES (@p0, 0, 'CreaClienteNSO', 'S'), (@p0, 0, 'MastroCliente', '1101')", Ditta)
        Dim menu = NuovoMenu()
        Dim ent As CLEQQCNSO = ApriConsole(menu).oCleCnso
        Dim docSBD As UBL_SBD.StandardBusinessDocument = Nothing, docOrdine As UBL_Ordine.OrderType = Nothing
        ' The buyer's IT-prefixed VAT number is replaced by a code without the prefix.
        Assert.True(ent.ocleBusf.NSO_GetObjDocumentAndOrder(ent.ocleBusf.GetUTF8ByteArray(Ordine.Replace("IT01234567890", "80012345678")), docSBD, docOrdine, ""))
        Dim conto As Integer = 0, err As String = "", strLog As String = ""
        ' conto is filled by DeterminaDatiBusiness and used to read the created customer, and err
        ' with the menu log explain a miss.
        ent.DeterminaDatiBusiness("80012345678", "80012345678", conto, docOrdine.BuyerCustomerParty, err, strLog)
        Dim dttCliente = Esegui("SELECT an_pariva, an_codfis FROM anagra WHERE codditt = @p0 AND an_conto = @p1", Ditta, conto)
        Assert.True(dttCliente.Rows.Count = 1, err & Log(menu))
        ' After trimming, the VAT number is empty and the fiscal code is the buyer's code.
        Assert.Equal({"", "80012345678"}, {dttCliente.Rows(0)("an_pariva").ToString.Trim, dttCliente.Rows(0)("an_codfis").ToString.Trim})
    End Sub

    ' The single-file import window closed without Conferma leaves its caller's confirm flag off, also when the flag came
    ' in on (folder mode).
    <Fact>
    Public Sub Cnso_ImportDocChiusoSenzaConferma()
        Dim menu = NuovoMenu()
        Dim frm = ApriConsole(menu)
        ' bPar1 comes in True, as in folder mode, so the check shows that closing clears it rather
        ' than merely leaving it unset.
        Dim oPar As New CLE__CLDP With {.bPar1 = True}
        ' 016's own FRMIMPORTDOC (019 has one of the same name).
        Dim frmImport As Object = Activator.CreateInstance(GetType(FRMQQCNSO).Assembly.GetType("SytaVan.FRMIMPORTDOC"))
        frmImport.Init(menu, oPar, Ditta, Nothing)
        frmImport.InitEntity(frm.oCleCnso)
        frmImport.Show()
        Application.DoEvents()
        ' Closed right after showing, without Conferma.
        frmImport.Close()
        Assert.False(oPar.bPar1)
    End Sub

End Class

''' <summary>021 FRMQQMRFP: the journal-entry models of received invoices, through the form as 014's "Gestione" opens it.</summary>
Public Class Part021Tests

    Private Shared Sub DatiBase()
        If Esegui("SELECT * FROM tabanaz WHERE codditt = @p0", Ditta).Rows.Count = 0 Then
            Esegui("INSERT INTO tabanaz (codditt, tb_azrags, tb_escomp) VALUES (@p0, 'DITTA DEMO', 2026)", Ditta)
        End If
        Esegui("INSERT INTO tabcauc (codditt, tb_codcauc, tb_descauc, tb_tipreg, tb_segnoiva) VALUES (@p0, 11, 'FATTURA ACQUISTO', 'A', 'A')", Ditta)
        Esegui("INSERT INTO tabciva (codditt, tb_codciva, tb_desciva, tb_aliq) VALUES (@p0, 22, 'IVA 22%', 22)", Ditta)
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES (@p0, 60010001, 'ACQUISTO MERCI', 'S')", Ditta)
    End Sub

    Private Shared Function NuovoModello(ByVal menu As CLE__MENU, ByVal strDescr As String) As FRMQQMRFP
        Dim frm As FRMQQMRFP = ApriForm(menu, "FRMQQMRFP", "BNQQMRFP", New CLE__CLDP With {.strParam = "NUOV;"})
        Assert.True(frm IsNot Nothing, Log(menu))
        ' The list's new row is focused, as a click on it does, and its grids load.
        frm.grvLista.FocusedRowHandle = frm.dcModelli.Position
        Application.DoEvents()
        Dim dr As DataRow = frm.dsMrfp.Tables(frm.oCleMrfp.strTabModelli).Rows(frm.dcModelli.Position)
        dr("tb_descrmodello") = strDescr
        dr("tb_causale") = 11
        dr("tb_tipodocumento") = "F"
        dr("tb_tipocontrop") = 2
        ' The header's fields, as the user types them.
        frm.edtb_descrmodello.Text = strDescr
        frm.edtb_causale.Text = "11"
        frm.edtb_tipodocbus.SelectedValue = "F"
        frm.edtb_tipocontrop.SelectedValue = 2
        frm.ValidaLastControl()
        Application.DoEvents()
        Dim dtt As DataTable = frm.dsMrfp.Tables(frm.oCleMrfp.strTabIva)
        dtt.Rows.Add(dtt.NewRow)
        dtt.Rows(0)("mi_codiva") = 22
        Dim dttc As DataTable = frm.dsMrfp.Tables(frm.oCleMrfp.strTabContropartite)
        dttc.Rows.Add(dttc.NewRow)
        dttc.Rows(0)("mc_codcontocontr") = 60010001
        dttc.Rows(0)("mc_percentuale") = 100
        Return frm
    End Function

    ' A new model with its VAT line and counter-account is saved, duplicated under the next code, and deleted.
    <Fact>
    Public Sub Mrfp_NuovoDuplicaCancella()
        DatiBase()
        Dim menu = NuovoMenu()
        Dim frm = NuovoModello(menu, "ACQUISTI MERCI")
        Assert.True(frm.Salva(True), Log(menu))
        Dim nCod As Integer = CInt(frm.edtb_codmodello.Text)
        Dim db = Esegui("SELECT tb_descrmodello, tb_causale, tb_operat FROM LANBERIA_FEPA_ModelliRegistrazione WHERE codditt = @p0 AND tb_codmodello = @p1", Ditta, nCod)
        Assert.Equal("ACQUISTI MERCI", db.Rows(0)("tb_descrmodello"))
        Assert.Equal("test", db.Rows(0)("tb_operat"))
        Assert.Equal(22D, CDec(Esegui("SELECT mi_aliqiva FROM LANBERIA_FEPA_MODELLI_IVA WHERE codditt = @p0 AND mi_codmodello = @p1", Ditta, nCod).Rows(0)(0)))

        frm.DuplicaModello()
        Dim copie = Esegui("SELECT tb_codmodello FROM LANBERIA_FEPA_ModelliRegistrazione WHERE codditt = @p0 AND tb_descrmodello = 'ACQUISTI MERCI' AND tb_codmodello <> @p1", Ditta, nCod)
        Assert.Equal(1, copie.Rows.Count)
        Dim nCopia As Integer = CInt(copie.Rows(0)(0))
        Assert.True(nCopia > nCod)
        Assert.Equal(1, Esegui("SELECT * FROM LANBERIA_FEPA_MODELLI_CONTROP WHERE codditt = @p0 AND mc_codmodello = @p1 AND mc_codcontocontr = 60010001", Ditta, nCopia).Rows.Count)

        Assert.Equal(nCopia, CInt(frm.edtb_codmodello.Text))
        frm.tlbCancella_ItemClick(Nothing, Nothing)
        Assert.Equal(0, Esegui("SELECT * FROM LANBERIA_FEPA_ModelliRegistrazione WHERE codditt = @p0 AND tb_codmodello = @p1", Ditta, nCopia).Rows.Count)
        Assert.Equal(0, Esegui("SELECT * FROM LANBERIA_FEPA_MODELLI_IVA WHERE codditt = @p0 AND mi_codmodello = @p1", Ditta, nCopia).Rows.Count)
        Assert.Equal(1, Esegui("SELECT * FROM LANBERIA_FEPA_ModelliRegistrazione WHERE codditt = @p0 AND tb_codmodello = @p1", Ditta, nCod).Rows.Count)
        frm.Close()
    End Sub

    ' With automatic posting the counter-accounts' percentages must add up to 100: a model at 60% is not saved.
    <Fact>
    Public Sub Mrfp_RegAutoPercentualiNon100Rifiutato()
        DatiBase()
        Dim menu = NuovoMenu()
        Dim frm = NuovoModello(menu, "AUTO 60")
        frm.edtb_regauto.Checked = True
        frm.dsMrfp.Tables(frm.oCleMrfp.strTabIva).Rows(0)("mi_flcee") = "M"
        frm.dsMrfp.Tables(frm.oCleMrfp.strTabContropartite).Rows(0)("mc_percentuale") = 60
        Assert.False(frm.Salva(True))
        Assert.Contains("La somma delle percentuali delle contropartite deve essere 100%", Log(menu))
        Assert.Equal(0, Esegui("SELECT * FROM LANBERIA_FEPA_ModelliRegistrazione WHERE codditt = @p0 AND tb_descrmodello = 'AUTO 60'", Ditta).Rows.Count)
        frm.Close()
    End Sub

End Class

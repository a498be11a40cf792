''' <summary>007 FRMQQFDIN: deferred invoices made from received delivery notes, opened from the host's menu.</summary>
Public Class Part007Tests

    ' Supplier Conto with two received delivery notes, nId * 10 + 1 (10 x 12.50) and nId * 10 + 2 (2 x 40).
    Private Shared Sub Ddt(ByVal Conto As Integer, ByVal nId As Integer)
        If Esegui("SELECT * FROM tabciva WHERE tb_codciva = 22", Ditta).Rows.Count = 0 Then Esegui("INSERT INTO tabciva (codditt, tb_codciva, tb_desciva, tb_aliq) VALUES (@p0, 22, 'IVA 22%', 22)", Ditta)
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES (@p0, @p1, 'FORNITORE DDT', 'F')", Ditta, Conto)
        For Each d In {New Object() {nId * 10 + 1, 10, 12.5D}, New Object() {nId * 10 + 2, 2, 40D}}
            Esegui("INSERT INTO testmag (codditt, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_conto, tm_datdoc, tm_datpar, tm_alfpar, tm_numpar) " &
                   "VALUES (@p0, 'M', 2026, ' ', @p1, @p2, '2026-11-20', '2026-11-20', 'D', @p1)", Ditta, d(0), Conto)
            Esegui("INSERT INTO movmag (codditt, mm_tipork, mm_anno, mm_serie, mm_numdoc, mm_riga, mm_codart, mm_descr, mm_quant, mm_prezzo, mm_valore, mm_codiva) " &
                   "VALUES (@p0, 'M', 2026, ' ', @p1, 1, 'ART01', 'VITE', @p2, @p3, @p4, 22)", Ditta, d(0), d(1), d(2), CDec(d(1)) * CDec(d(2)))
        Next
    End Sub

    ' Nuovo on the supplier shows its delivery notes; one is ticked in the list, the received document's references
    ' typed, and the invoice saved from the toolbar.
    Private Shared Function NuovaFattura(ByVal menu As CLE__MENU, ByVal Conto As Integer, ByVal nDdt As Integer, ByVal strAlfpar As String) As FRMQQFDIN
        Dim frm As FRMQQFDIN = ApriForm(menu, "FRMQQFDIN", "BNQQFDIN")
        Assert.True(frm IsNot Nothing, Log(menu))
        frm.edForn.Focus()
        frm.edForn.Text = CStr(Conto)
        frm.ckContabilizza.Checked = False
        frm.tlbNuovo.PerformClick()
        Assert.True(frm.pnBUS.Visible AndAlso frm.tlbSalva.Enabled, Log(menu))
        frm.edTm_datpar.Focus()
        frm.edTm_datpar.Text = Today.ToShortDateString
        frm.edTm_alfpar.Focus()
        frm.edTm_alfpar.Text = strAlfpar
        frm.edTm_numpar.Focus()
        frm.edTm_numpar.Text = "9"
        Dim g = CType(frm.grDDT.Controls(0), DataGridView)
        g.Focus()
        Part024Tests.Spunta(g, frm.dttDoc.Rows.IndexOf(frm.dttDoc.Select("tm_numdoc = " & nDdt)(0)), frm.xx_sel.Name)
        frm.tlbSalva.PerformClick()
        Return frm
    End Function

    ' The invoice (testmag K) gets the ticked note's line and the received document as typed; that note is marked as
    ' invoiced, the other is not.
    <Fact>
    Public Sub Fdin_FatturaDifferitaDaDdt()
        Const Conto As Integer = 20020001
        Ddt(Conto, 3)
        Dim menu = NuovoMenu()
        NuovaFattura(menu, Conto, 31, "FD")
        Dim fatt = Esegui("SELECT * FROM testmag WHERE codditt = @p0 AND tm_tipork = 'K' AND tm_conto = @p1", Ditta, Conto)
        Assert.True(fatt.Rows.Count = 1, Log(menu))
        Dim righe = Esegui("SELECT * FROM movmag WHERE codditt = @p0 AND mm_tipork = 'K' AND mm_numdoc = @p1", Ditta, fatt.Rows(0)("tm_numdoc"))
        Assert.Equal(31, CInt(righe.Rows(0)("mm_ornum")))
        Assert.Equal("K", CStr(Esegui("SELECT tm_tiporkfat FROM testmag WHERE codditt = @p0 AND tm_tipork = 'M' AND tm_numdoc = 31", Ditta).Rows(0)(0)))
        Assert.Equal("", CStr(Esegui("SELECT tm_tiporkfat FROM testmag WHERE codditt = @p0 AND tm_tipork = 'M' AND tm_numdoc = 32", Ditta).Rows(0)(0)))
        ' The received document's date, series and number as typed.
        Assert.Equal(Today, CDate(fatt.Rows(0)("tm_datpar")))
        Assert.Equal("FD", CStr(fatt.Rows(0)("tm_alfpar")))
        Assert.Equal(9, CInt(fatt.Rows(0)("tm_numpar")))
    End Sub

    ' Esci, the toolbar's last link, is drawn after Nuovo and not over it, and a click on it closes the form (its hidden
    ' required fields are not checked on closing).
    <Fact>
    Public Sub Fdin_EsciChiudeLaFinestra()
        Dim menu = NuovoMenu()
        Dim frm As FRMQQFDIN = ApriForm(menu, "FRMQQFDIN", "BNQQFDIN")
        Assert.True(frm IsNot Nothing, Log(menu))
        Dim voci = frm.Controls.OfType(Of ToolStrip).SelectMany(Function(t) t.Items.Cast(Of ToolStripItem)).ToList
        Dim esci = voci.First(Function(i) i.Text = "Esci"), nuovo = voci.First(Function(i) i.Text = "Nuovo")
        Assert.True(esci.Bounds.Left >= nuovo.Bounds.Right, esci.Bounds.ToString & " " & nuovo.Bounds.ToString)
        esci.PerformClick()
        Assert.True(frm.IsDisposed, Log(menu))
    End Sub

    ' With the received document's series missing the save asks for confirmation, and the answer No
    ' (the default, as in batch mode) leaves the delivery notes uninvoiced.
    <Fact>
    Public Sub Fdin_RiferimentiIncompletiNonSalva()
        Const Conto As Integer = 20020002
        Ddt(Conto, 4)
        Dim menu = NuovoMenu()
        NuovaFattura(menu, Conto, 41, "")
        Assert.Contains("non sono completi", Log(menu))
        Assert.Equal(0, Esegui("SELECT * FROM testmag WHERE codditt = @p0 AND tm_tipork = 'K' AND tm_conto = @p1", Ditta, Conto).Rows.Count)
    End Sub

    ' A payment type chosen in one of the eight combos of a new invoice leaves the others as they were.
    <Fact>
    Public Sub Fdin_TipiPagamentoIndipendenti()
        Const Conto As Integer = 20020003
        Ddt(Conto, 5)
        Dim menu = NuovoMenu()
        Dim frm As FRMQQFDIN = ApriForm(menu, "FRMQQFDIN", "BNQQFDIN")
        frm.edForn.Focus()
        frm.edForn.Text = CStr(Conto)
        frm.tlbNuovo.PerformClick()
        frm.cbTm_tippaga_1.SelectedValue = 1
        frm.cbTm_tippaga_2.SelectedValue = 3
        Assert.Equal(1, CInt(frm.cbTm_tippaga_1.SelectedValue))
        Assert.Equal(3, CInt(frm.cbTm_tippaga_2.SelectedValue))
    End Sub

End Class

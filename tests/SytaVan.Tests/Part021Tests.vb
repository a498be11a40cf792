''' <summary>021 FRMQQMRFP: the journal-entry models of received invoices, through the form as 014's "Gestione" opens it.</summary>
Public Class Part021Tests

    Private Shared Sub DatiBase()
        Esegui("INSERT INTO tabcauc (codditt, tb_codcauc, tb_descauc, tb_tipreg, tb_segnoiva) VALUES (@p0, 11, 'FATTURA ACQUISTO', 'A', 'A')", Ditta)
        Esegui("INSERT INTO tabciva (codditt, tb_codciva, tb_desciva, tb_aliq) VALUES (@p0, 22, 'IVA 22%', 22)", Ditta)
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES (@p0, 60010001, 'ACQUISTO MERCI', 'S')", Ditta)
    End Sub

    ' Opened on a new model: its header typed in the fields, a VAT line and a counter-account in the grids' new rows.
    Private Shared Function NuovoModello(ByVal menu As CLE__MENU, ByVal strDescr As String, ByVal nPercentuale As Integer) As FRMQQMRFP
        Dim frm As FRMQQMRFP = ApriForm(menu, "FRMQQMRFP", "BNQQMRFP", New CLE__CLDP With {.strParam = "NUOV;"})
        Assert.True(frm IsNot Nothing, Log(menu))
        Scrivi(frm.edtb_descrmodello, strDescr)
        Scrivi(frm.edtb_causale, "11")
        frm.edtb_tipodocbus.Focus()
        frm.edtb_tipodocbus.SelectedValue = "F"
        frm.edtb_tipocontrop.Focus()
        frm.edtb_tipocontrop.SelectedValue = 2
        frm.grIva.Focus()
        frm.grvIva.AddNewRow()
        frm.grvIva.SetFocusedRowCellValue(frm.mi_codiva, 22)
        frm.grvIva.SetFocusedRowCellValue(frm.mi_flcee, "M")
        frm.tsGriglie.SelectedTabPage = frm.tabContropartite
        frm.grContro.Focus()
        frm.grvContro.AddNewRow()
        frm.grvContro.SetFocusedRowCellValue(frm.mc_codcontocontr, 60010001)
        frm.grvContro.SetFocusedRowCellValue(frm.mc_percentuale, nPercentuale)
        Return frm
    End Function

    Private Shared Sub Scrivi(ByVal ed As Control, ByVal strTesto As String)
        ed.Focus()
        ed.Text = strTesto
    End Sub

    ' A new model with its VAT line and counter-account is saved from the toolbar, duplicated under the next code, and deleted.
    <Fact>
    Public Sub Mrfp_NuovoDuplicaCancella()
        DatiBase()
        Dim menu = NuovoMenu()
        Dim frm = NuovoModello(menu, "ACQUISTI MERCI", 100)
        Assert.True(frm.tlbSalva.Enabled)
        frm.tlbSalva.PerformClick()
        Dim nCod As Integer = CInt(frm.edtb_codmodello.Text)
        Dim db = Esegui("SELECT tb_descrmodello, tb_causale, tb_operat FROM LANBERIA_FEPA_ModelliRegistrazione WHERE codditt = @p0 AND tb_codmodello = @p1", Ditta, nCod)
        Assert.True(db.Rows.Count = 1, Log(menu))
        Assert.Equal("ACQUISTI MERCI", db.Rows(0)("tb_descrmodello"))
        Assert.Equal(11, CInt(db.Rows(0)("tb_causale")))
        Assert.Equal(22D, CDec(Esegui("SELECT mi_aliqiva FROM LANBERIA_FEPA_MODELLI_IVA WHERE codditt = @p0 AND mi_codmodello = @p1", Ditta, nCod).Rows(0)(0)))
        Assert.Equal(1, Esegui("SELECT * FROM LANBERIA_FEPA_MODELLI_CONTROP WHERE codditt = @p0 AND mc_codmodello = @p1 AND mc_codcontocontr = 60010001", Ditta, nCod).Rows.Count)

        ' Duplicate (what the toolbar runs after its question, which batch mode answers No).
        frm.DuplicaModello()
        Dim nCopia As Integer = CInt(frm.edtb_codmodello.Text)
        Assert.True(nCopia > nCod)
        Assert.Equal(1, Esegui("SELECT * FROM LANBERIA_FEPA_MODELLI_CONTROP WHERE codditt = @p0 AND mc_codmodello = @p1 AND mc_codcontocontr = 60010001", Ditta, nCopia).Rows.Count)
        frm.tlbCancella.PerformClick()
        Assert.Equal(0, Esegui("SELECT * FROM LANBERIA_FEPA_ModelliRegistrazione WHERE codditt = @p0 AND tb_codmodello = @p1", Ditta, nCopia).Rows.Count)
        Assert.Equal(1, Esegui("SELECT * FROM LANBERIA_FEPA_ModelliRegistrazione WHERE codditt = @p0 AND tb_codmodello = @p1", Ditta, nCod).Rows.Count)
        frm.Close()
    End Sub

    ' A new model whose VAT line, counter-account and header are stored reports its save as done.
    <Fact>
    Public Sub Mrfp_SalvataggioRiuscitoRestituisceTrue()
        DatiBase()
        Dim menu = NuovoMenu()
        Dim frm = NuovoModello(menu, "ACQUISTI MERCI", 100)
        Assert.True(frm.Salva(True), Log(menu))
        Assert.Equal(1, Esegui("SELECT * FROM LANBERIA_FEPA_MODELLI_IVA WHERE codditt = @p0", Ditta).Rows.Count)
        frm.Close()
    End Sub

    ' With automatic posting the counter-accounts' percentages must add up to 100: a model at 60% is not saved.
    <Fact>
    Public Sub Mrfp_RegAutoPercentualiNon100Rifiutato()
        DatiBase()
        Dim menu = NuovoMenu()
        Dim frm = NuovoModello(menu, "AUTO 60", 60)
        frm.edtb_regauto.Focus()
        frm.edtb_regauto.Checked = True
        frm.tlbSalva.PerformClick()
        Assert.Contains("La somma delle percentuali delle contropartite deve essere 100%", Log(menu))
        Assert.Equal(0, Esegui("SELECT * FROM LANBERIA_FEPA_ModelliRegistrazione WHERE codditt = @p0 AND tb_descrmodello = 'AUTO 60'", Ditta).Rows.Count)
        frm.Close()
    End Sub

    ' The program's messages (CLE__APP's MsgBox...) shown while azione runs, answered as the user answers them: their
    ' first button (Yes, OK).
    Private Shared Sub RispondiMessaggi(ByVal menu As CLE__MENU, ByVal azione As Action)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f In Application.OpenForms.OfType(Of Form).Where(Function(x) x.Modal).ToList
                                   f.Controls.OfType(Of Button).OrderBy(Function(b) b.Left).First.PerformClick()
                               Next
                           End Sub
        menu.App.Batch = False
        t.Start()
        Try
            azione()
        Finally
            t.Stop()
            menu.App.Batch = True
        End Try
    End Sub

    ' A message as the mouse or keyboard sends it to a control (a key first to the pre-processing, as Windows does).
    Friend Shared Sub Invia(ByVal c As Control, ByVal nMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer)
        Dim msg = Message.Create(c.Handle, nMsg, New IntPtr(wParam), New IntPtr(lParam))
        If nMsg = &H100 AndAlso c.PreProcessMessage(msg) Then Exit Sub
        GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {msg})
    End Sub

    ' The control of the form that has the keyboard focus, Nothing when none has it.
    Private Shared Function ConFocus(ByVal c As Control) As Control
        If c.Focused Then Return c
        Return c.Controls.Cast(Of Control).Select(Function(x) ConFocus(x)).FirstOrDefault(Function(x) x IsNot Nothing)
    End Function

    ' A click on a cell, then keys typed: each goes to the control that has the focus (lost when none has it).
    Private Shared Sub CliccaEDigita(ByVal frm As Form, ByVal g As DataGridView, ByVal nRiga As Integer, ByVal strColonna As String, ByVal strTasti As String)
        Dim r = g.GetCellDisplayRectangle(g.Columns(strColonna).Index, nRiga, False)
        Dim lParam As Integer = (r.Y + r.Height \ 2) << 16 Or (r.X + r.Width \ 2)
        Invia(g, &H201, 1, lParam)
        Invia(g, &H202, 0, lParam)
        For Each ch In strTasti
            Dim c = ConFocus(frm)
            If c Is Nothing Then Continue For
            Invia(c, &H100, If(ch = vbTab, Keys.Tab, CType(AscW(Char.ToUpper(ch)), Keys)), 0)
            c = ConFocus(frm)
            If ch <> vbTab AndAlso c IsNot Nothing Then Invia(c, &H102, AscW(ch), 0)
        Next
    End Sub

    ' A save whose second VAT line, the focused one, is refused (no nature) reloads the grids from the database, where the
    ' VAT grid has fewer rows than the row it was on: all the grids reload. After the save's messages the user clicks the
    ' VAT grid's new-item row and types a code: one row with that code, saved with the counter-account then changed.
    <Fact>
    Public Sub Mrfp_IvaRifiutataRicaricaGriglie()
        DatiBase()
        Esegui("INSERT INTO tabciva (codditt, tb_codciva, tb_desciva, tb_aliq) VALUES (@p0, 10, 'IVA 10%', 10)", Ditta)
        Dim menu = NuovoMenu()
        Dim frm = NuovoModello(menu, "SENZA NATURA", 100)
        frm.tsGriglie.SelectedTabPage = frm.tabIva
        frm.grIva.Focus()
        frm.grvIva.AddNewRow()
        frm.grvIva.SetFocusedRowCellValue(frm.mi_codiva, 10)
        RispondiMessaggi(menu, AddressOf frm.tlbSalva.PerformClick)
        Assert.Equal(0, Esegui("SELECT * FROM LANBERIA_FEPA_MODELLI_IVA WHERE codditt = @p0", Ditta).Rows.Count)
        Assert.Equal(0, frm.grvIva.RowCount)
        Dim g = CType(frm.grIva.Controls(0), DataGridView)
        CliccaEDigita(frm, g, g.NewRowIndex, frm.mi_codiva.Name, "22" & vbTab)
        Assert.Equal(1, frm.grvIva.RowCount)
        Assert.Equal(22, CInt(frm.grvIva.GetRowCellValue(0, frm.mi_codiva)))
        Part008Tests.Scrivi(frm.grIva, frm.mi_flcee, "Merci")
        frm.tsGriglie.SelectedTabPage = frm.tabContropartite
        frm.grContro.Focus()
        ' The line, committed as the user leaves the grid, shows once: above the new-item row, no blank row.
        Assert.True(2 = g.Rows.Count AndAlso g.Rows(1).IsNewRow, g.Rows.Count.ToString)
        frm.grvContro.SetFocusedRowCellValue(frm.mc_percentuale, 50)
        frm.tlbSalva.PerformClick()
        Assert.True(1 = Esegui("SELECT * FROM LANBERIA_FEPA_MODELLI_IVA WHERE codditt = @p0", Ditta).Rows.Count, Log(menu))
        Assert.True(1 = Esegui("SELECT * FROM LANBERIA_FEPA_MODELLI_IVA WHERE codditt = @p0 AND mi_codiva = 22", Ditta).Rows.Count, Log(menu))
        Assert.Equal(50D, CDec(Esegui("SELECT mc_percentuale FROM LANBERIA_FEPA_MODELLI_CONTROP WHERE codditt = @p0", Ditta).Rows(0)(0)))
        frm.Close()
    End Sub

    ' A model saved with its competence period and XML default left empty (the table's defaults fill them), then changed
    ' and saved again, keeps its change.
    <Fact>
    Public Sub Mrfp_ModelloSalvatoDueVolte()
        DatiBase()
        Dim menu = NuovoMenu()
        Dim frm = NuovoModello(menu, "PRIMA", 100)
        frm.tlbSalva.PerformClick()
        Scrivi(frm.edtb_descrmodello, "SECONDA")
        frm.tlbSalva.PerformClick()
        Dim db = Esegui("SELECT tb_descrmodello, tb_periodocomp, tb_periodocomp_default_xml FROM LANBERIA_FEPA_ModelliRegistrazione WHERE codditt = @p0", Ditta)
        Assert.True(db.Rows.Count = 1, Log(menu))
        Assert.Equal("SECONDA", db.Rows(0)("tb_descrmodello"))
        Assert.Equal({" ", "A"}, {db.Rows(0)("tb_periodocomp"), db.Rows(0)("tb_periodocomp_default_xml")})
        frm.Close()
    End Sub

    ' "Cerca" (a text typed in the list's search field, then left) finding one model shows that model with its VAT lines.
    ' Searched again with the full list back and model 2 picked, the list shows only the model found.
    <Fact>
    Public Sub Mrfp_Cerca()
        DatiBase()
        For i = 1 To 3
            Esegui("INSERT INTO LANBERIA_FEPA_ModelliRegistrazione (codditt, tb_codmodello, tb_descrmodello, tb_causale) VALUES (@p0, @p1, @p2, 11)", Ditta, i, {"ACQUISTI MERCI", "SERVIZI", "MANUTENZIONI"}(i - 1))
        Next
        Esegui("INSERT INTO LANBERIA_FEPA_MODELLI_IVA (codditt, mi_codmodello, mi_riga, mi_codiva, mi_aliqiva, mi_flcee) VALUES (@p0, 2, 1, 22, 22, 'M')", Ditta)
        Dim menu = NuovoMenu()
        Dim frm As FRMQQMRFP = ApriForm(menu, "FRMQQMRFP", "BNQQMRFP")
        Dim cerca = Sub(strTesto As String)
                        Scrivi(frm.edLista, strTesto)
                        frm.grLista.Focus()
                    End Sub
        cerca("SERVIZI")
        Assert.Equal("2", frm.edtb_codmodello.Text)
        Assert.Equal(1, frm.grvIva.RowCount)
        Assert.Equal("1", frm.grvIva.GetRowCellDisplayText(0, frm.mi_riga))
        cerca("")
        frm.grvLista.FocusedRowHandle = 1
        cerca("MANUTENZIONI")
        Assert.Equal(1, frm.grvLista.RowCount)
        Assert.Equal("3", frm.edtb_codmodello.Text)
        frm.Close()
    End Sub

    ' Three registration models with their VAT lines: 1 and 3 with a VAT line at 10 % and 4 %, 2 with one at 22 %.
    Private Shared Sub TreModelli()
        DatiBase()
        Esegui("INSERT INTO tabciva (codditt, tb_codciva, tb_desciva, tb_aliq) VALUES (@p0, 4, 'IVA 4%', 4)", Ditta)
        For i = 1 To 3
            Esegui("INSERT INTO LANBERIA_FEPA_ModelliRegistrazione (codditt, tb_codmodello, tb_descrmodello, tb_causale, tb_tipodocumento) VALUES (@p0, @p1, @p2, 11, 'F')", Ditta, i, {"SERVIZI CONSULENZA", "MANUTENZIONI IMPIANTI", "ACQUISTI MERCI"}(i - 1))
            Esegui("INSERT INTO LANBERIA_FEPA_MODELLI_IVA (codditt, mi_codmodello, mi_riga, mi_codiva, mi_aliqiva, mi_flcee) VALUES (@p0, @p1, 1, @p2, @p2, 'M')", Ditta, i, {10, 22, 4}(i - 1))
        Next
    End Sub

    ' "SERVIZI", then "MANUTENZIONI" (the list's first row both times): the VAT grid shows model 2's line, and a line
    ' added and saved is stored under model 2.
    <Fact>
    Public Sub Mrfp_CercaDuePrimeRighe()
        TreModelli()
        Dim menu = NuovoMenu()
        Dim frm As FRMQQMRFP = ApriForm(menu, "FRMQQMRFP", "BNQQMRFP")
        Scrivi(frm.edLista, "SERVIZI")
        frm.grLista.Focus()
        Scrivi(frm.edLista, "MANUTENZIONI")
        frm.grLista.Focus()
        Assert.Equal("2", frm.edtb_codmodello.Text)
        Assert.Equal(1, frm.grvIva.RowCount)
        Assert.Equal(22, CInt(frm.grvIva.GetRowCellValue(0, frm.mi_codiva)))
        frm.tsGriglie.SelectedTabPage = frm.tabIva
        frm.grIva.Focus()
        frm.grvIva.AddNewRow()
        frm.grvIva.SetFocusedRowCellValue(frm.mi_codiva, 4)
        frm.grvIva.SetFocusedRowCellValue(frm.mi_flcee, "M")
        frm.tlbSalva.PerformClick()
        Assert.True(2 = Esegui("SELECT * FROM LANBERIA_FEPA_MODELLI_IVA WHERE codditt = @p0 AND mi_codmodello = 2", Ditta).Rows.Count, Log(menu))
        Assert.Equal(1, Esegui("SELECT * FROM LANBERIA_FEPA_MODELLI_IVA WHERE codditt = @p0 AND mi_codmodello = 1", Ditta).Rows.Count)
        frm.Close()
    End Sub

    ' Esci on model 1 with a VAT line added without its nature: the save refuses the line and the window stays open with
    ' the line still to be saved, instead of closing on it.
    <Fact>
    Public Sub Mrfp_IvaRifiutataEsciResta()
        TreModelli()
        Dim menu = NuovoMenu()
        Dim frm As FRMQQMRFP = ApriForm(menu, "FRMQQMRFP", "BNQQMRFP")
        frm.tsGriglie.SelectedTabPage = frm.tabIva
        frm.grIva.Focus()
        frm.grvIva.AddNewRow()
        frm.grvIva.SetFocusedRowCellValue(frm.mi_codiva, 22)
        frm.tlbEsci.PerformClick()
        Assert.Contains("è obbligatorio impostare una natura operazione", Log(menu))
        Assert.False(frm.IsDisposed, Log(menu))
        Assert.Equal(1, Esegui("SELECT * FROM LANBERIA_FEPA_MODELLI_IVA WHERE codditt = @p0 AND mi_codmodello = 1", Ditta).Rows.Count)
        frm.Close()
    End Sub

    ' With "MANUTENZIONI" searched, Nuovo, a description and Salva store a new model under a new code; the others keep
    ' their codes and descriptions.
    <Fact>
    Public Sub Mrfp_NuovoConRicerca()
        TreModelli()
        Dim menu = NuovoMenu()
        Dim frm As FRMQQMRFP = ApriForm(menu, "FRMQQMRFP", "BNQQMRFP")
        Scrivi(frm.edLista, "MANUTENZIONI")
        frm.grLista.Focus()
        frm.tlbNuovo.PerformClick()
        Scrivi(frm.edtb_descrmodello, "NUOVO MODELLO")
        Scrivi(frm.edtb_causale, "11")
        frm.edtb_tipodocbus.Focus()
        frm.edtb_tipodocbus.SelectedValue = "F"
        frm.grIva.Focus()
        frm.grvIva.AddNewRow()
        frm.grvIva.SetFocusedRowCellValue(frm.mi_codiva, 22)
        frm.tlbSalva.PerformClick()
        Dim db = Esegui("SELECT tb_codmodello, tb_descrmodello FROM LANBERIA_FEPA_ModelliRegistrazione WHERE codditt = @p0 ORDER BY tb_codmodello", Ditta)
        Assert.True(4 = db.Rows.Count, Log(menu))
        Assert.Equal({"1 SERVIZI CONSULENZA", "2 MANUTENZIONI IMPIANTI", "3 ACQUISTI MERCI"}, db.Rows.Cast(Of DataRow).Take(3).Select(Function(r) r(0).ToString & " " & r(1).ToString))
        Assert.True(CInt(db.Rows(3)(0)) > 3)
        Assert.Equal("NUOVO MODELLO", db.Rows(3)(1))
        frm.Close()
    End Sub

    ' A job code that does not exist, typed on a counter-account line, is taken off the line (0) after its message.
    <Fact>
    Public Sub Mrfp_CommessaNonValidaAzzerata()
        DatiBase()
        Dim menu = NuovoMenu()
        Dim frm = NuovoModello(menu, "COMMESSA", 100)
        frm.grvContro.SetFocusedRowCellValue(frm.mc_commessa, 999)
        Assert.Contains("Codice commessa non valido", Log(menu))
        Assert.Equal(0, CInt(frm.grvContro.GetFocusedRowCellValue(frm.mc_commessa)))
        frm.Close()
    End Sub

    ' With automatic posting a split over two counter-accounts, 60% and 40%, is typed line by line and saved.
    <Fact>
    Public Sub Mrfp_RegAutoRipartizioneSuDueRighe()
        DatiBase()
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES (@p0, 60010002, 'ACQUISTO SERVIZI', 'S')", Ditta)
        Dim menu = NuovoMenu()
        Dim frm = NuovoModello(menu, "AUTO 60 40", 60)
        frm.edtb_tipocontrop.Focus()
        frm.edtb_tipocontrop.SelectedValue = 3
        frm.edtb_regauto.Focus()
        frm.edtb_regauto.Checked = True
        frm.tsGriglie.SelectedTabPage = frm.tabContropartite
        frm.grContro.Focus()
        ' The first line, at 60%, is left for the next one (the grid asks before leaving a changed line).
        Dim args As New DevExpress.XtraGrid.Views.Base.RowAllowEventArgs(frm.grvContro.FocusedRowHandle, True)
        frm.grvContro_NTSBeforeRowUpdate(frm.grvContro, args)
        Assert.True(args.Allow, Log(menu))
        frm.grvContro.AddNewRow()
        frm.grvContro.SetFocusedRowCellValue(frm.mc_codcontocontr, 60010002)
        frm.grvContro.SetFocusedRowCellValue(frm.mc_percentuale, 40)
        frm.tlbSalva.PerformClick()
        Assert.True(2 = Esegui("SELECT * FROM LANBERIA_FEPA_MODELLI_CONTROP WHERE codditt = @p0", Ditta).Rows.Count, Log(menu))
        Assert.Equal(100D, CDec(Esegui("SELECT SUM(mc_percentuale) FROM LANBERIA_FEPA_MODELLI_CONTROP WHERE codditt = @p0", Ditta).Rows(0)(0)))
        frm.Close()
    End Sub

End Class

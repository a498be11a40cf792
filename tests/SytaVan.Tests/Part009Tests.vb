''' <summary>009 FRMQQREMF: the mass registration of received invoices, through the form as 019 opens it.</summary>
Public Class Part009Tests

    ''' <summary>
    ''' Inserts a minimal tabanaz row for the test company only when none exists, so a repeat call
    ''' adds nothing.
    ''' </summary>
    Private Shared Sub DatiBase()
        If Esegui("SELECT * FROM tabanaz WHERE codditt = @p0", Ditta).Rows.Count = 0 Then
            Esegui("INSERT INTO tabanaz (codditt, tb_azrags, tb_escomp) VALUES (@p0, 'DITTA DEMO', 2026)", Ditta)
        End If
    End Sub

    Private Shared Function ApriRemf(ByVal menu As CLE__MENU, ByVal dttDocs As DataTable) As FRMQQREMF
        ' The document table travels to the form in ctlPar1 of the parameter object.
        Dim frm As FRMQQREMF = ApriForm(menu, "FRMQQREMF", "BNQQREMF", New CLE__CLDP With {.ctlPar1 = dttDocs})
        ' Both checks carry the menu log, so a failed open or a missing bElabEnabled shows its
        ' logged cause.
        Assert.True(frm IsNot Nothing, Log(menu))
        Assert.True(frm.bElabEnabled, Log(menu))
        Return frm
    End Function

    ' An invoice already registered is not posted again: the run logs why, in the grid and in the log table;
    ' the history finds the message by the document and the cleanup removes the log up to today.
    <Fact>
    Public Sub Remf_GiaRegistrataSoloLog()
        DatiBase()
        Dim dttDocs As New DataTable
        For Each c As String In {"xx_sel", "ie_numDoc", "xx_registrata", "xx_regauto"}
            dttDocs.Columns.Add(c, GetType(String))
        Next
        ' The single row is selected and already registered, with xx_sel and xx_registrata both S.
        dttDocs.Rows.Add("S", "FT-0042", "S", "S")
        Dim menu = NuovoMenu()
        Dim frm = ApriRemf(menu, dttDocs)
        ' Lets the run the form starts on opening finish before the tables are read.
        Application.DoEvents()
        Dim dtt As DataTable = Esegui("SELECT lg_tipo, lg_descrizione, lg_utente FROM LANBERIA_FEPA_RegLog WHERE codditt = @p0 AND lg_record = 'FT-0042'", Ditta)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("ERR", dtt.Rows(0)("lg_tipo"))
        Assert.Contains("già registrato", CStr(dtt.Rows(0)("lg_descrizione")))
        ' An empty prinot shows no journal entry was written for the skipped invoice.
        Assert.Equal(0, Esegui("SELECT * FROM prinot WHERE codditt = @p0", Ditta).Rows.Count)

        ' The history is loaded twice over all of today with the fragment 0042, and the two calls
        ' differ only in the last flag: True finds the ERR row and False finds none.
        frm.oCleRemf.CaricaStoricoLog(Date.Today, "00:00:00", Date.Today, "24:00:00", "", "0042", True)
        ' RefreshLogGrid follows each load because the check reads dcLog's data source.
        frm.RefreshLogGrid()
        Assert.Equal(1, CType(frm.dcLog.DataSource, DataTable).Rows.Count)
        frm.oCleRemf.CaricaStoricoLog(Date.Today, "00:00:00", Date.Today, "24:00:00", "", "0042", False)
        frm.RefreshLogGrid()
        Assert.Equal(0, CType(frm.dcLog.DataSource, DataTable).Rows.Count)

        Dim frmClear As New FRMCLEARLOG
        frmClear.Init(menu, New CLE__CLDP, Ditta, Nothing)
        ' Bound to the same entity, the cleanup form counts this log table, and Show with DoEvents
        ' lets it fill its counters.
        frmClear.InitEntity(frm.oCleRemf)
        frmClear.Show()
        Application.DoEvents()
        Dim nLog As Integer = Esegui("SELECT * FROM LANBERIA_FEPA_RegLog WHERE codditt = @p0", Ditta).Rows.Count
        Assert.True(nLog >= 1, String.Join("|", Esegui("SELECT lg_descrizione FROM LANBERIA_FEPA_RegLog").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)))))
        ' edRecDelNum must equal the company's log row count just read.
        Assert.Equal(nLog.ToString, frmClear.edRecDelNum.Text)
        Assert.True(frm.oCleRemf.oCldRemf.LogTabDelToDate(Ditta, Date.Today))
        ' After the deletion up to today, CheckClear leaves edNumRecNow at 0.
        frmClear.CheckClear()
        Assert.Equal("0", frmClear.edNumRecNow.Text)
        frmClear.Close()
        frm.Close()
    End Sub

    ' A passed invoice with its automatic model (causale with its VAT register and supplier preset, VAT code, counter-account
    ' at 100%) is posted through the host's journal entity: the entry's rows in prinot and moviva, the invoice linked to
    ' the entry, the log row OK.
    <Fact>
    Public Sub Remf_RegistraFattura()
        DatiBase()
        ' Causale 91 books on purchase register A number 1, and its single setting row is on side
        ' A.
        Esegui("INSERT INTO tabcauc (codditt, tb_codcauc, tb_descauc, tb_tipreg, tb_numregi, tb_segnoiva) VALUES (@p0, 91, 'FATTURA ACQUISTO', 'A', 1, 'D')", Ditta)
        Esegui("INSERT INTO CAUCSET (cs_codcauc, cs_riga, cs_darave) VALUES (91, 1, 'A')")
        Esegui("INSERT INTO tabciva (codditt, tb_codciva, tb_desciva, tb_aliq) VALUES (@p0, 91, 'IVA 22%', 22)", Ditta)
        Esegui("INSERT INTO anagra (codditt, an_conto, an_descr1, an_tipo) VALUES (@p0, 60010091, 'ACQUISTO MERCI', 'S'), (@p0, 9101, 'FORNITORE SRL', 'F')", Ditta)
        ' Model 91 ties the causale to VAT code 91 at 22 and to counter-account 60010091 at 100
        ' percent, with automatic registration on.
        Esegui("INSERT INTO LANBERIA_FEPA_ModelliRegistrazione (codditt, tb_codmodello, tb_descrmodello, tb_causale, tb_tipodocumento, tb_regauto, tb_tipocontrop) VALUES (@p0, 91, 'MERCI', 91, 'F', 'S', 2)", Ditta)
        Esegui("INSERT INTO LANBERIA_FEPA_MODELLI_IVA (codditt, mi_codmodello, mi_riga, mi_codiva, mi_aliqiva, mi_flcee) VALUES (@p0, 91, 1, 91, 22, 'M')", Ditta)
        Esegui("INSERT INTO LANBERIA_FEPA_MODELLI_CONTROP (codditt, mc_codmodello, mc_riga, mc_codcontocontr, mc_percentuale) VALUES (@p0, 91, 1, 60010091, 100)", Ditta)
        Esegui("INSERT INTO LANBERIA_FE_DatiRiepilogo (ID_DatiGenerali, ID_DatiRiepilogo, AliquotaIVA, ImponibileImporto, Imposta, EsigibilitaIVA) VALUES (9100, 1, 22, 100, 22, 'I')")
        Esegui("INSERT INTO LANBERIA_FE_DettLinee (ID_DatiGenerali, ID_DettaglioLinee, NumeroLinea, Descrizione, PrezzoTotale, AliquotaIVA) VALUES (9100, 1, 1, 'MERCI', 100, 22)")
        ' The invoice totals 122 and points to supplier 9101, summary 9100 (taxable 100, VAT 22)
        ' and model 91.
        Esegui("INSERT INTO LANBERIA_FEPA_Fatture (codditt, ie_nome_fattura, ie_id_sdi, ie_contoBus, ie_tipoDoc, ie_tipoDocBus, ie_numDoc, ie_numDocBus, ie_dataDoc, ie_totale, ie_id_DatiGenerali, ie_codModelloContabile) " &
               "VALUES (@p0, 'IT05550550550_00R91', '9191', 9101, 'TD01', 'F', 'R91', 91, '2026-11-20', 122, 9100, 91)", Ditta)
        ' The flags are added as constant columns: selected, not yet registered, automatic.
        Dim dttDocs As DataTable = Esegui("SELECT *, 'S' xx_sel, 'N' xx_registrata, 'S' xx_regauto FROM LANBERIA_FEPA_Fatture WHERE ie_nome_fattura = 'IT05550550550_00R91'")
        Dim menu = NuovoMenu()
        Dim frm = ApriRemf(menu, dttDocs)
        Application.DoEvents()
        Dim dttLog As DataTable = Esegui("SELECT lg_tipo, lg_descrizione FROM LANBERIA_FEPA_RegLog WHERE codditt = @p0 AND lg_record = 'R91'", Ditta)
        Assert.True(dttLog.Rows.Count = 1, Log(menu))
        Assert.Equal("INF", CStr(dttLog.Rows(0)("lg_tipo")))
        Assert.StartsWith("Registrazione effettuata", CStr(dttLog.Rows(0)("lg_descrizione")))
        Dim fat As DataRow = Esegui("SELECT ie_numreg FROM LANBERIA_FEPA_Fatture WHERE ie_nome_fattura = 'IT05550550550_00R91'").Rows(0)
        Assert.True(CInt(fat("ie_numreg")) > 0)
        ' ie_numreg links the invoice to its entry: the supplier's first row takes the whole 122
        ' on avere, and the counter-account takes 100 percent of the taxable 100 on dare.
        Dim pn As DataTable = Esegui("SELECT pn_conto, pn_dare, pn_avere FROM prinot WHERE codditt = @p0 AND pn_numreg = @p1 ORDER BY pn_riga", Ditta, fat("ie_numreg"))
        Assert.Equal(2, pn.Rows.Count)
        Assert.Equal(9101, CInt(pn.Rows(0)("pn_conto")))
        Assert.Equal(122D, CDec(pn.Rows(0)("pn_avere")))
        Assert.Equal(1, pn.Select("pn_conto = 60010091 AND pn_dare = 100").Length)
        Dim mi As DataTable = Esegui("SELECT mi_codiva, mi_imponib, mi_importo FROM moviva WHERE codditt = @p0 AND mi_numreg = @p1", Ditta, fat("ie_numreg"))
        Assert.Equal(1, mi.Rows.Count)
        ' The VAT row carries 22, that is 22 percent of 100.
        Assert.Equal(22D, CDec(mi.Rows(0)("mi_importo")))
        frm.Close()
    End Sub

End Class

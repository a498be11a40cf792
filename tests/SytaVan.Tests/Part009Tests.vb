''' <summary>009 FRMQQREMF: the mass registration of received invoices, through the form as 019 opens it.</summary>
Public Class Part009Tests

    Private Shared Sub DatiBase()
        If Esegui("SELECT * FROM tabanaz WHERE codditt = @p0", Ditta).Rows.Count = 0 Then
            Esegui("INSERT INTO tabanaz (codditt, tb_azrags, tb_escomp) VALUES (@p0, 'DITTA DEMO', 2026)", Ditta)
        End If
    End Sub

    Private Shared Function ApriRemf(ByVal menu As CLE__MENU, ByVal dttDocs As DataTable) As FRMQQREMF
        Dim frm As FRMQQREMF = ApriForm(menu, "FRMQQREMF", "BNQQREMF", New CLE__CLDP With {.ctlPar1 = dttDocs})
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
        dttDocs.Rows.Add("S", "FT-0042", "S", "S")
        Dim menu = NuovoMenu()
        Dim frm = ApriRemf(menu, dttDocs)
        Application.DoEvents()
        Dim dtt As DataTable = Esegui("SELECT lg_tipo, lg_descrizione, lg_utente FROM LANBERIA_FEPA_RegLog WHERE codditt = @p0 AND lg_record = 'FT-0042'", Ditta)
        Assert.Equal(1, dtt.Rows.Count)
        Assert.Equal("ERR", dtt.Rows(0)("lg_tipo"))
        Assert.Contains("già registrato", CStr(dtt.Rows(0)("lg_descrizione")))
        Assert.Equal(0, Esegui("SELECT * FROM prinot WHERE codditt = @p0", Ditta).Rows.Count)

        frm.oCleRemf.CaricaStoricoLog(Date.Today, "00:00:00", Date.Today, "24:00:00", "", "0042", True)
        frm.RefreshLogGrid()
        Assert.Equal(1, CType(frm.dcLog.DataSource, DataTable).Rows.Count)
        frm.oCleRemf.CaricaStoricoLog(Date.Today, "00:00:00", Date.Today, "24:00:00", "", "0042", False)
        frm.RefreshLogGrid()
        Assert.Equal(0, CType(frm.dcLog.DataSource, DataTable).Rows.Count)

        Dim frmClear As New FRMCLEARLOG
        frmClear.Init(menu, New CLE__CLDP, Ditta, Nothing)
        frmClear.InitEntity(frm.oCleRemf)
        frmClear.Show()
        Application.DoEvents()
        Dim nLog As Integer = Esegui("SELECT * FROM LANBERIA_FEPA_RegLog WHERE codditt = @p0", Ditta).Rows.Count
        Assert.True(nLog >= 1, String.Join("|", Esegui("SELECT lg_descrizione FROM LANBERIA_FEPA_RegLog").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0)))))
        Assert.Equal(nLog.ToString, frmClear.edRecDelNum.Text)
        Assert.True(frm.oCleRemf.oCldRemf.LogTabDelToDate(Ditta, Date.Today))
        frmClear.CheckClear()
        Assert.Equal("0", frmClear.edNumRecNow.Text)
        frmClear.Close()
        frm.Close()
    End Sub

End Class

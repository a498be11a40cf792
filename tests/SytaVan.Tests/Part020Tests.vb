''' <summary>020 (integration check FRMQQCKIN) through its form and entity as the host opens them.</summary>
Public Class Part020Tests

    ' Elabora runs the checks in a chain: here the archive's registry key can't be read (no Windows
    ' registry), so the first section is KO (red) next to its passed checks (green) and the later
    ' sections stay not evaluated (silver); Reset clears the results.
    <Fact>
    Public Sub Ckin_ElaboraEReset()
        Dim menu = NuovoMenu()
        Dim frm As FRMQQCKIN = ApriForm(menu, "FRMQQCKIN", "BNQQCKIN", New CLE__CLDP)
        Assert.NotNull(frm)
        frm.tlbElabora_ItemClick(frm, Nothing)
        Assert.Contains("Elaborazione conclusa", Log(menu))
        Assert.EndsWith("Controllo non superato", frm.fmLnk.Text)
        Assert.Equal(frm.CKIN_Color_Ok_Light, frm.lbCheck_LnkBus_BFWKeyByTxt.BackColor)
        Assert.Equal(frm.CKIN_Color_Ko_Light, frm.lbCheck_LnkBus_BFWKey.BackColor)
        Assert.StartsWith("Check KO", CStr(frm.lbCheck_LnkBus_BFWKey.Tag))
        Assert.DoesNotContain("Controllo non superato", frm.fmDB.Text)
        Assert.Equal(Drawing.Color.Silver, frm.lbCheck_DbBus_Ditta.BackColor)
        frm.tlbReset.PerformClick()
        Assert.Equal(Drawing.Color.Silver, frm.lbCheck_LnkBus_BFWKey.BackColor)
        Assert.Equal("Check: Non valutato", frm.lbCheck_LnkBus_BFWKey.Tag)
    End Sub

    ' A connection string with no SERVER item gives no server name (not a piece of another item); one that starts with
    ' SERVER still gives it.
    <Fact>
    Public Sub Ckin_ServerAssenteNellaConnessione()
        Dim menu = NuovoMenu()
        Dim frm As FRMQQCKIN = ApriForm(menu, "FRMQQCKIN", "BNQQCKIN", New CLE__CLDP)
        Assert.Equal("", frm.oCleCkin.EstraiParametroDaConnectionString("Data Source=srv1;Initial Catalog=ERP;", "SERVER"))
        Assert.Equal("srv2", frm.oCleCkin.EstraiParametroDaConnectionString("SERVER=srv2;DATABASE=ERP;", "SERVER"))
    End Sub

End Class

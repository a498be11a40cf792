Imports System.IO

''' <summary>
''' 008 FRMQQMAPX opened on an empty rule table, and the columns of 014's lookup FRMQQZOOM opened from its
''' "Operazione" cell.
''' </summary>
Public Class MapxAperturaZoomTests

    ' Opening the form shows no error: the rule grid reports no row before its data are loaded (the host's error
    ' messages go to its log in the temp folder).
    <Fact>
    Public Sub Mapx_ApreTabellaVuotaSenzaErrori()
        Dim strLog As String = Path.Combine(Path.GetTempPath(), "SytaVanHost.log")
        Dim nInizio As Long = If(File.Exists(strLog), New FileInfo(strLog).Length, 0)
        Dim menu = NuovoMenu()
        Dim frm As FRMQQMAPX = ApriForm(menu, "FRMQQMAPX", "BNQQMAPX", New CLE__CLDP)
        Assert.NotNull(frm)
        Dim strNuovo As String = If(File.Exists(strLog), File.ReadAllText(strLog).Substring(CInt(nInizio)), "")
        Assert.DoesNotContain("CLEQQMAPX", strNuovo)
        frm.Close()
    End Sub

    ' The lookup shows the code first, then the description (as its query returns them).
    <Fact>
    Public Sub Zoom_PrimaColonnaCodice()
        Dim menu = NuovoMenu()
        Dim frm As FRMQQMAPX = ApriForm(menu, "FRMQQMAPX", "BNQQMAPX", New CLE__CLDP)
        CType(frm.grRegola.Controls(0), DataGridView).Focus()
        frm.tlbNuovo.PerformClick()
        Dim colonne As String() = Nothing
        ZoomGrigliaTests.ZoomOperazione(frm, Sub(f)
                                                 colonne = CType(f.grZoom.Controls(0), DataGridView).Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).Select(Function(c) c.DataPropertyName.ToLower).ToArray
                                                 f.cmdAnnulla.PerformClick()
                                             End Sub)
        Assert.Equal({"codicents", "descrizionents"}, colonne)
        frm.Close()
    End Sub

End Class

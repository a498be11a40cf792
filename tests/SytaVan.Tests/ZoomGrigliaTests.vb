Imports System.Drawing

''' <summary>
''' 014's lookup FRMQQZOOM as 008 opens it from the zoom of the rule grid's "Operazione" column, and a rule typed in the
''' rule grid's new-item row (the grid stand-in on a WinForms DataGridView).
''' </summary>
Public Class ZoomGrigliaTests

    ' The zoom of the "Operazione" cell of the focused rule, from the toolbar; the lookup window is handed to azione.
    Friend Shared Sub ZoomOperazione(ByVal frm As FRMQQMAPX, ByVal azione As Action(Of FRMQQZOOM))
        Dim g = CType(frm.grRegola.Controls(0), DataGridView)
        g.Focus()
        g.CurrentCell = g.Rows(g.CurrentCell.RowIndex).Cells(frm.xx_tipoopz.Name)
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               Dim f = Application.OpenForms.OfType(Of FRMQQZOOM).FirstOrDefault
                               If f Is Nothing Then Exit Sub
                               t.Stop()
                               azione(f)
                           End Sub
        t.Start()
        frm.tlbZoom.PerformClick()
    End Sub

    ' Dark pixels inside the button's border: its caption as drawn.
    Private Shared Function PuntiScritti(ByVal cmd As Control) As Integer
        Using bmp As New Bitmap(cmd.Width, cmd.Height)
            cmd.DrawToBitmap(bmp, New Rectangle(0, 0, cmd.Width, cmd.Height))
            Dim n As Integer = 0
            For x As Integer = 4 To cmd.Width - 5
                For y As Integer = 4 To cmd.Height - 5
                    If bmp.GetPixel(x, y).GetBrightness < 0.3 Then n += 1
                Next
            Next
            Return n
        End Using
    End Function

    Private Shared Function ApriMapx(ByVal menu As CLE__MENU) As FRMQQMAPX
        Dim frm As FRMQQMAPX = ApriForm(menu, "FRMQQMAPX", "BNQQMAPX", New CLE__CLDP)
        Assert.True(frm IsNot Nothing, Log(menu))
        CType(frm.grRegola.Controls(0), DataGridView).Focus()
        Return frm
    End Function

    ' The lookup's buttons show the captions of its designer.
    <Fact>
    Public Sub Zoom_PulsantiConDidascalia()
        Dim menu = NuovoMenu()
        Dim frm = ApriMapx(menu)
        frm.tlbNuovo.PerformClick()
        Dim punti As New Dictionary(Of String, Integer)
        ZoomOperazione(frm, Sub(f)
                                For Each cmd In {f.cmdRicerca, f.cmdSeleziona, f.cmdAnnulla}
                                    punti(cmd.Text) = PuntiScritti(cmd)
                                Next
                                f.cmdAnnulla.PerformClick()
                            End Sub)
        Assert.Equal({"&Ricerca", "Conferma", "&Annulla"}, punti.Keys.ToArray)
        Assert.All(punti.Values, Sub(n) Assert.True(n > 10, String.Join(", ", punti)))
        frm.Close()
    End Sub

    ' A second search keeps the lookup's columns (one per column of the query); a column the caller hides is not shown.
    <Fact>
    Public Sub Zoom_RicercaNonDuplicaColonne()
        Dim menu = NuovoMenu()
        Dim frm = ApriMapx(menu)
        frm.tlbNuovo.PerformClick()
        Dim colonne As New List(Of Integer), mostrate As String() = Nothing
        ZoomOperazione(frm, Sub(f)
                                f.cmdRicerca.PerformClick()
                                colonne.Add(f.grvZoom.Columns.Count)
                                f.arrColonneNonVisibili = {"codiceNts"}
                                f.cmdRicerca.PerformClick()
                                colonne.Add(f.grvZoom.Columns.Count)
                                Dim g = CType(f.grZoom.Controls(0), DataGridView)
                                colonne.Add(g.Columns.Count)
                                mostrate = g.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.DataPropertyName).ToArray
                                f.cmdAnnulla.PerformClick()
                            End Sub)
        Assert.Equal({2, 2, 2}, colonne.ToArray)
        Assert.Equal({"descrizioneNts"}, mostrate)
        frm.Close()
    End Sub

    ' A rule typed in the new-item row of the rule grid (no "Nuovo") is one row, saved from the toolbar.
    <Fact>
    Public Sub Griglia_RigaNuovaUnaSola()
        Dim menu = NuovoMenu()
        Dim frm = ApriMapx(menu)
        Dim g = CType(frm.grRegola.Controls(0), DataGridView)
        g.CurrentCell = g.Rows(g.NewRowIndex).Cells(frm.rg_idsezxml.Name)
        For Each x In {New With {.Col = CType(frm.rg_idsezxml, NTSGridColumn), .Testo = "DatiGeneraliDocumento"},
                       New With {.Col = CType(frm.rg_tipork, NTSGridColumn), .Testo = "Fattura Differita Emessa"},
                       New With {.Col = CType(frm.rg_ordineapp, NTSGridColumn), .Testo = "7"}}
            Part008Tests.Scrivi(frm.grRegola, x.Col, x.Testo)
        Next
        ZoomOperazione(frm, Sub(f) f.cmdSeleziona.PerformClick())
        frm.tlbSalva.PerformClick()
        Assert.Equal(1, frm.dsRegole.Tables("LANBERIA_FE_Map_Xml_Regole").Rows.Count)
        Dim db = Esegui("SELECT rg_idsezxml, rg_tipork, rg_ordineapp FROM LANBERIA_FE_Map_Xml_Regole WHERE codditt = @p0", Ditta)
        Assert.True(db.Rows.Count = 1, Log(menu))
        Assert.Equal("D", db.Rows(0)("rg_tipork"))
        Assert.Equal(7, CInt(db.Rows(0)("rg_ordineapp")))
        frm.Close()
    End Sub

End Class

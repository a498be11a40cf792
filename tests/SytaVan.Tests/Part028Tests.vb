''' <summary>028 FRMQQSCHE (invoice schemes): the value left in the focused field is saved with the row.</summary>
Public Class Part028Tests

    ' "Controlla aliquota iva" ticked last, with the focus still on it, then Nuovo (whose save question batch mode
    ' answers Yes): the scheme is saved with the tick.
    <Fact>
    Public Sub Sche_UltimaModificaSalvata()
        Dim menu = NuovoMenu()
        Dim frm As FRMQQSCHE = ApriForm(menu, "FRMQQSCHE", "BNQQSCHE", New CLE__CLDP With {.strParam = "NUOV;"})
        Assert.NotNull(frm)
        frm.edTb_desschema.Focus()
        frm.edTb_desschema.Text = "Schema clienti PA"
        frm.edtb_aliquota_iva.Focus()
        frm.edtb_aliquota_iva.Checked = True
        frm.tlbNuovo.PerformClick()
        Dim db = Esegui("SELECT tb_aliquota_iva FROM LANBERIA_FEPA_SchemiFattureDifferite WHERE codditt = @p0 AND tb_desschema = 'Schema clienti PA'", Ditta)
        Assert.True(db.Rows.Count = 1, Log(menu))
        Assert.Equal("S", db.Rows(0)("tb_aliquota_iva"))
        frm.Close()
    End Sub

    ' F2 pressed in the description field runs the toolbar's Nuovo (its shortcut): the typed scheme is saved.
    <Fact>
    Public Sub Sche_F2EsegueNuovo()
        Dim menu = NuovoMenu()
        Dim frm As FRMQQSCHE = ApriForm(menu, "FRMQQSCHE", "BNQQSCHE", New CLE__CLDP With {.strParam = "NUOV;"})
        Assert.NotNull(frm)
        frm.edTb_desschema.Focus()
        frm.edTb_desschema.Text = "Schema F2"
        ' The key-down message as the keyboard sends it to the focused box.
        Part021Tests.Invia(frm.edTb_desschema.Controls(0), &H100, Keys.F2, 0)
        Assert.True(Esegui("SELECT * FROM LANBERIA_FEPA_SchemiFattureDifferite WHERE codditt = @p0 AND tb_desschema = 'Schema F2'", Ditta).Rows.Count = 1, Log(menu))
        frm.Close()
    End Sub

End Class

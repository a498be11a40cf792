''' <summary>
''' 008 FRMQQMAPX (MAPPATURA XML FATTURAZIONE ELETTRONICA), opened as the host opens BNQQMAPX, on the reference lists the
''' integration update ships (sections and fields of the FatturaPA schema, operations, document types).
''' </summary>
Public Class Part008Tests

    ' A click on a cell of the grid.
    Private Shared Sub Clicca(ByVal gr As NTSGrid, ByVal nRiga As Integer, ByVal col As NTSGridColumn)
        Dim g = CType(gr.Controls(0), DataGridView)
        g.Focus()
        g.CurrentCell = g.Rows(nRiga).Cells(col.Name)
    End Sub

    ' Types a value in a cell of the focused row, or picks it by its text from the cell's list.
    Friend Shared Sub Scrivi(ByVal gr As NTSGrid, ByVal col As NTSGridColumn, ByVal strTesto As String)
        Dim g = CType(gr.Controls(0), DataGridView)
        Clicca(gr, g.CurrentCell.RowIndex, col)
        g.BeginEdit(True)
        If TypeOf g.EditingControl Is ComboBox Then
            Dim cb = CType(g.EditingControl, ComboBox)
            cb.SelectedIndex = cb.FindStringExact(strTesto)
        Else
            g.EditingControl.Text = strTesto
        End If
        g.EndEdit()
    End Sub

    ' A new rule: section and document type picked from their lists, the operation from the zoom of its cell, saved from
    ' the toolbar; then a fixed-value parameter of it (the Causale).
    <Fact>
    Public Sub Mapx_NuovaRegolaConParametro()
        Dim menu = NuovoMenu()
        Dim frm As FRMQQMAPX = ApriForm(menu, "FRMQQMAPX", "BNQQMAPX", New CLE__CLDP)
        Assert.NotNull(frm)
        CType(frm.grRegola.Controls(0), DataGridView).Focus()
        frm.tlbNuovo.PerformClick()
        Scrivi(frm.grRegola, frm.rg_idsezxml, "DatiGeneraliDocumento")
        Scrivi(frm.grRegola, frm.rg_tipork, "Fattura Differita Emessa")
        Scrivi(frm.grRegola, frm.rg_ordineapp, "7")
        ZoomGrigliaTests.ZoomOperazione(frm, Sub(f) f.cmdSeleziona.PerformClick())
        frm.tlbSalva.PerformClick()
        Dim db = Esegui("SELECT rg_idregola, rg_idsezxml, rg_idtipoopz, rg_tipork FROM LANBERIA_FE_Map_Xml_Regole WHERE codditt = @p0 AND rg_ordineapp = 7", Ditta)
        Assert.True(db.Rows.Count = 1, Log(menu))
        Assert.Equal(1, CInt(db.Rows(0)("rg_idsezxml")))
        Assert.Equal("S", db.Rows(0)("rg_idtipoopz"))
        Assert.Equal("D", db.Rows(0)("rg_tipork"))

        CType(frm.grParametri.Controls(0), DataGridView).Focus()
        frm.tlbNuovo.PerformClick()
        Scrivi(frm.grParametri, frm.dr_idsezdett, "Causale")
        Scrivi(frm.grParametri, frm.dr_tipovalore, "Fisso")
        Scrivi(frm.grParametri, frm.dr_valore, "Vendita merci")
        Scrivi(frm.grParametri, frm.dr_ordineapp, "1")
        frm.tlbSalva.PerformClick()
        Dim par = Esegui("SELECT dr_tipovalore, dr_valore FROM LANBERIA_FE_Map_Xml_RegoleDett WHERE dr_idregola = @p0", db.Rows(0)("rg_idregola"))
        Assert.True(par.Rows.Count = 1, Log(menu))
        Assert.Equal("F", par.Rows(0)("dr_tipovalore"))
        Assert.Equal("Vendita merci", par.Rows(0)("dr_valore"))
        frm.Close()
    End Sub

    ' Duplicate: a saved rule is copied as a new rule; a rule whose data fail the rule checks (no
    ' application order) is not copied.
    <Fact>
    Public Sub Mapx_DuplicaRegola()
        Esegui("INSERT INTO LANBERIA_FE_Map_Xml_Regole (codditt, rg_idsezxml, rg_idtipoopz, rg_ordineapp, rg_tipork, rg_note) VALUES (@p0, 1, 'S', 3, 'D', 'causale fissa'), (@p0, 1, 'S', 0, 'D', 'senza ordine')", Ditta)
        Dim menu = NuovoMenu()
        Dim frm As FRMQQMAPX = ApriForm(menu, "FRMQQMAPX", "BNQQMAPX", New CLE__CLDP)
        Dim dtt = frm.dsRegole.Tables("LANBERIA_FE_Map_Xml_Regole")
        Clicca(frm.grRegola, dtt.Rows.IndexOf(dtt.Select("rg_note = 'causale fissa'")(0)), frm.rg_note)
        frm.tlbDuplica.PerformClick()
        Dim db = Esegui("SELECT rg_ordineapp, rg_tipork FROM LANBERIA_FE_Map_Xml_Regole WHERE rg_note = 'causale fissa'")
        Assert.Equal(2, db.Rows.Count)
        Assert.True(db.Rows.Cast(Of DataRow).All(Function(r) CInt(r("rg_ordineapp")) = 3 AndAlso CStr(r("rg_tipork")) = "D"))

        dtt = frm.dsRegole.Tables("LANBERIA_FE_Map_Xml_Regole")
        Clicca(frm.grRegola, dtt.Rows.IndexOf(dtt.Select("rg_note = 'senza ordine'")(0)), frm.rg_note)
        frm.tlbDuplica.PerformClick()
        Assert.Contains("Inserire un ordine di applicazione per la regola", Log(menu))
        Assert.Equal(1, Esegui("SELECT * FROM LANBERIA_FE_Map_Xml_Regole WHERE rg_note = 'senza ordine'").Rows.Count)
        frm.Close()
    End Sub

    ' A parameter reading a business field (type C) whose database type does not fit the XML field is
    ' refused: an int column of testmag for the document's date.
    <Fact>
    Public Sub Mapx_ParametroCampoDiTipoDiversoRifiutato()
        Esegui("INSERT INTO LANBERIA_FE_Map_Xml_Regole (codditt, rg_idsezxml, rg_idtipoopz, rg_ordineapp, rg_tipork, rg_note) VALUES (@p0, 1, 'S', 5, 'D', 'data')", Ditta)
        Dim menu = NuovoMenu()
        Dim frm As FRMQQMAPX = ApriForm(menu, "FRMQQMAPX", "BNQQMAPX", New CLE__CLDP)
        Clicca(frm.grRegola, 0, frm.rg_note)
        CType(frm.grParametri.Controls(0), DataGridView).Focus()
        frm.tlbNuovo.PerformClick()
        Scrivi(frm.grParametri, frm.dr_idsezdett, "Data")
        Scrivi(frm.grParametri, frm.dr_tipovalore, "Campo")
        Scrivi(frm.grParametri, frm.dr_idtabellabus, "testmag")
        Scrivi(frm.grParametri, frm.dr_campo, "tm_numdoc")
        Scrivi(frm.grParametri, frm.dr_ordineapp, "1")
        frm.tlbSalva.PerformClick()
        Assert.Contains("Il campo scelto contiene dati di tipo intero", Log(menu))
        Assert.Equal(0, Esegui("SELECT * FROM LANBERIA_FE_Map_Xml_RegoleDett").Rows.Count)
        frm.Close()
    End Sub

End Class

''' <summary>
''' 019: the received e-invoice console (FRMQQFAEP, BNQQFAEP, entity BEQQFAEP, data BDQQFAEP) through its form and
''' entity as the host opens them. The form's Load stops at the e-invoice module's licence check (it stays): the
''' tests run the form's code from behind it (InitControls, the state lists, then the user's actions).
''' </summary>
Public Class Part019Tests

    Private Shared Function ApriConsolle(ByVal menu As CLE__MENU) As FRMQQFAEP
        Dim frm As New FRMQQFAEP
        Assert.True(frm.Init(menu, Nothing, Ditta))
        frm.InitControls()
        Dim dtt As DataTable = Nothing
        frm.GetDataTableStatiContabili("(qualsiasi)", "", dtt)
        frm.cmbFiltroStatoContabile.DataSource = dtt
        frm.cmbFiltroStatoContabile.ValueMember = "cod"
        frm.cmbFiltroStatoContabile.DisplayMember = "val"
        frm.cmbFiltroStatoContabile.SelectedIndex = 0
        frm.edAnno.Text = "0"
        frm.cmbStato.SelectedIndex = 0
        frm.cmbRegPN.SelectedIndex = 0
        Return frm
    End Function

    Private Shared Sub NuovaFattura(ByVal strNome As String, ByVal strIdSdi As String, ByVal nConto As Integer, ByVal strStato As String)
        Esegui("INSERT INTO LANBERIA_FEPA_Fatture (codditt, ie_nome_fattura, ie_id_sdi, ie_piva, ie_ragSoc, ie_contoBus, ie_tipoDoc, ie_tipoDocBus, ie_numDoc, ie_dataDoc, ie_totale, ie_dataScarico, ie_stato, ie_file_name, ie_versTracciato) " &
               "VALUES (@p0, @p1, @p2, '01234567890', 'FORNITORE ' + @p1, @p3, 'TD01', 'F', @p1, '2026-11-20', 122, '2026-11-25', @p4, @p1 + '.xml', 'FPR12')", Ditta, strNome, strIdSdi, nConto, strStato)
    End Sub

    ' The console's job: filter the received invoices by supplier account, edit a row, save it.
    <Fact>
    Public Sub Faep_FiltraModificaSalva()
        NuovaFattura("IT01234567890_A0001", "9001", 1001, " ")
        NuovaFattura("IT01234567890_A0002", "9002", 1002, " ")
        Dim menu = NuovoMenu()
        Dim frm = ApriConsolle(menu)
        frm.edDaConto.Text = "1002"
        frm.edAConto.Text = "1002"
        frm.cmdRicerca_Click(frm, EventArgs.Empty)
        Dim dtt = frm.dsFaep.Tables("LANBERIA_FEPA_Fatture")
        Assert.Equal({"IT01234567890_A0002"}, dtt.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("ie_nome_fattura"))).ToArray)
        dtt.Rows(0)("ie_noteManuali") = "verificata con il fornitore"
        frm.tlbSalvaRiga_ItemClick(frm, Nothing)
        Assert.Equal("verificata con il fornitore", CStr(Esegui("SELECT ie_noteManuali FROM LANBERIA_FEPA_Fatture WHERE ie_nome_fattura = 'IT01234567890_A0002'").Rows(0)(0)))
        Assert.True(IsDBNull(Esegui("SELECT ie_noteManuali FROM LANBERIA_FEPA_Fatture WHERE ie_nome_fattura = 'IT01234567890_A0001'").Rows(0)(0)))
        frm.Dispose()
    End Sub

    ' Only a public-administration company may refuse a received invoice: the state "R" is put back.
    <Fact>
    Public Sub Faep_StatoRifiutatoSoloPerPA()
        NuovaFattura("IT01234567890_B0001", "9101", 1003, " ")
        Dim menu = NuovoMenu()
        Dim frm = ApriConsolle(menu)
        frm.edDaConto.Text = "1003"
        frm.edAConto.Text = "1003"
        frm.cmdRicerca_Click(frm, EventArgs.Empty)
        Dim dtt = frm.dsFaep.Tables("LANBERIA_FEPA_Fatture")
        dtt.Rows(0)("ie_stato") = "R"
        Assert.Equal(" ", CStr(dtt.Rows(0)("ie_stato")))
        Assert.Contains("Non è possibile impostare lo stato Rifiutato", Log(menu))
        frm.Dispose()
    End Sub

End Class

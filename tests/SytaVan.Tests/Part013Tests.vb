Imports System.Reflection
Imports Lanveren.BusinessObject.GestoreFramework
Imports Lanveren.BusinessObject.Utilities.Utility

''' <summary>
''' 013 FRMQQVIBF (VISUALIZZATORE), opened as 004's CLEHHBUSF.AperturaVisualizzatoreSbc opens it (RunChild of
''' BNQQVIBF with the documents to show). The viewer reads the archive through 004's CLEHHBUSF and 058's SDK,
''' whose login is behind the integration licence, which the stand-in database refuses.
''' </summary>
Public Class Part013Tests

    ' Opened with the documents to show, the viewer makes its entity and Business File's, then stops at
    ' the refused integration licence and closes.
    <Fact>
    Public Sub Vibf_SenzaLicenzaIntegrazioneSiChiude()
        Dim menu = NuovoMenu()
        Dim busf As New CLEHHBUSF
        Assert.True(busf.Init(menu.App, Nothing, menu.oCleComm, "", False, "", ""))
        Dim docs As New Dictionary(Of Integer, List(Of Integer)) From {{3, New List(Of Integer) From {10, 11}}}
        Assert.True(busf.AperturaVisualizzatoreSbc(Ditta, docs))
        Application.DoEvents()
        Assert.False(Application.OpenForms.Cast(Of Form).Any(Function(f) TypeOf f Is FRMQQVIBF AndAlso Not f.IsDisposed))
        Assert.Contains("Modulo integrazione con Business non presente in BusinessFile", Log(menu))
    End Sub

    ' Behind the check: the host hands the viewer the documents found by the SDK (category|id@id;...);
    ' with more than one document the document toolbar is shown.
    <Fact>
    Public Sub Vibf_CaricaVisualizzatoreDaSdk()
        Dim menu = NuovoMenu()
        Dim frm As FRMQQVIBF = menu.NTSNewForm("SytaVan", "FRMQQVIBF", "BNQQVIBF", New CLE__CLDP, Ditta)
        RemoveHandler frm.Load, AddressOf frm.FRMQQVIBF_Load
        frm.Show()
        frm.InitControls()
        Application.DoEvents()
        frm.ChiediAChild("CARICA_VISUALIZZATORE", "3|10@11;5|20")
        Assert.True(frm.oCleVibf.bSdk)
        Assert.Equal({10, 11}, frm.oCleVibf.dicListaDocumentiSDK(3).ToArray)
        Assert.Equal({20}, frm.oCleVibf.dicListaDocumentiSDK(5).ToArray)
        Assert.True(frm.pnToolbarAnteprima.Visible)
        frm.Close()
    End Sub

    ' Behind the imaging component's refused registration (the thumbnail is made by the file manager, as the SDK
    ' does past it): a three-page PDF shows the page toolbar on its first page, and the next-page button moves on.
    <Fact>
    Public Sub Vibf_PdfPiuPagineScorrePagine()
        Dim menu = NuovoMenu()
        Dim frm As FRMQQVIBF = menu.NTSNewForm("SytaVan", "FRMQQVIBF", "BNQQVIBF", New CLE__CLDP, Ditta)
        RemoveHandler frm.Load, AddressOf frm.FRMQQVIBF_Load
        frm.Show()
        frm.InitControls()
        frm.oCleVibf.oCleBusF = New BusfDietroRegistrazione
        Dim pdf As New PdfSharpCore.Pdf.PdfDocument, ms As New IO.MemoryStream
        For i As Integer = 1 To 3 : pdf.AddPage() : Next
        pdf.Save(ms, False)
        frm.oCleVibf.oDocCorrente = New Lanveren.BusinessObject.GestoreFramework.ClsDocumento With {.PathCompletoFile = "fattura.pdf", .StreamFile = ms}
        frm.AggiornaVisualizzatore()
        Assert.True(frm.pnlToolbarPdf.Visible)
        Assert.Equal("1 di 3", frm.lbPagPdfVisualizzata.Text)
        frm.cmdPaginaSucc_Click(Nothing, EventArgs.Empty)
        Assert.Equal("2 di 3", frm.lbPagPdfVisualizzata.Text)
        frm.Close()
    End Sub

    ' Behind the same check, an image document's preview is the document's own stream: loading the preview again
    ' (as the window's resize does) keeps that stream open.
    <Fact>
    Public Sub Vibf_ImmagineRicaricataStreamAperto()
        Dim menu = NuovoMenu()
        Dim frm As FRMQQVIBF = menu.NTSNewForm("SytaVan", "FRMQQVIBF", "BNQQVIBF", New CLE__CLDP, Ditta)
        RemoveHandler frm.Load, AddressOf frm.FRMQQVIBF_Load
        frm.Show()
        frm.InitControls()
        frm.oCleVibf.oCleBusF = New BusfDietroRegistrazione
        Dim png As New IO.MemoryStream
        Using bmp As New Drawing.Bitmap(20, 20) : bmp.Save(png, Drawing.Imaging.ImageFormat.Png) : End Using
        frm.oCleVibf.oDocCorrente = New Lanveren.BusinessObject.GestoreFramework.ClsDocumento With {.PathCompletoFile = "foto.png", .StreamFile = png}
        frm.CaricaAnteprima(0)
        frm.CaricaAnteprima(0)
        Assert.True(png.CanRead)
        frm.Close()
    End Sub

    ' Behind the check, on a Business File database of the test's own: a search of a category without the
    ' 'Ultima Revisione' field (made before that system field) returns its result table.
    <Fact>
    Public Sub Vibf_RicercaCategoriaSenzaUltimaRevisione()
        Dim strErr As String = "", strDitta As String = ClsFramework.gCodiceDitta, strDb As String = "SytaVanBF_" & Guid.NewGuid.ToString("N").Substring(0, 12)
        Dim sicurezza As Type = GetType(ClsSecurityDB)
        NuovoMenu()
        Assert.True(ClsSecurityDB.CreaNuovoDatabase(Server, strDb, "sa", "BusinessFile!2026", "SQLSERVER", False, strErr), strErr)
        Try
            Assert.True(ClsSecurityDB.EseguiScriptSuDatabase(Server, strDb, "sa", "BusinessFile!2026", "SQLSERVER", IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Crea database BusinessFile9_1_0.SQL"), True, strErr), strErr)
            ClsFramework.gCodiceDitta = "DEFAULT"
            Dim cat As New ClsCategoria With {.TestataCAT = New TestaCategoria With {.Descrizione = "Contratti", .TipoProtocollo = "", .SerieProtocollo = ""},
                .CorpoCAT = New List(Of CorpoCategoria) From {New CorpoCategoria With {.Nome = "Cliente", .Descrizione = "Cliente", .Tipo = "A", .Lunghezza = 50, .Posizione = 1, .Visibile = True, .NumCampo = 0, .CodCampo = 0, .CodGruppo = 0, .CodTabella = 0, .CodCategoria = 0, .ValDefault = ""}},
                .UtenteVisibilita = ClsUtenteVisibilita.GetUtenteVisibilita(0), .BarcodeMappatura = ClsBarcodeMappatura.GetBarcodeMappatura(0)}
            Assert.True(cat.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo))
            Dim iCat As Integer = ClsCategoria.GetTestateOrderBy("Descrizione").Single(Function(t) t.Descrizione = "Contratti").Codice.Value
            Using c As New SqlClient.SqlConnection(New SqlClient.SqlConnectionStringBuilder(Connessione) With {.InitialCatalog = strDb}.ConnectionString), cmd As New SqlClient.SqlCommand("DELETE FROM StrutturaProspettive WHERE Nome = 'Ultima Revisione'", c)
                c.Open() : cmd.ExecuteNonQuery()
            End Using
            Dim ent As New CLEQQVIBF, dtt As DataTable = Nothing
            ent.AggiornaRicerca(iCat, New List(Of ClsFiltroGenerico), New List(Of ClsFiltroGenerico), New List(Of String) From {"[Cliente]"}, False, False, False, 0, dtt)
            Assert.NotNull(dtt)
        Finally
            IO.File.Delete(ClsSecurityDB.PathFileParametri)
            sicurezza.GetMethod("ImpostaInMemoria", BindingFlags.Static Or BindingFlags.NonPublic).Invoke(Nothing, {"", "", "", "", ""})
            sicurezza.GetField("_parametriLetti", BindingFlags.Static Or BindingFlags.NonPublic).SetValue(Nothing, False)
            TnetSql.ResetStringaConnessione()
            ClsFramework.gCodiceDitta = strDitta
        End Try
    End Sub

    ' The SDK's thumbnail and preview past the imaging component's registration.
    Private Class BusfDietroRegistrazione
        Inherits CLEHHBUSF
        Public Overrides Function GeneraThumbnail(ByVal streamIn As IO.Stream, ByRef streamOut As IO.Stream, ByVal strEstensioneFile As String, ByVal iNumPagePdf As Short,
                                                  ByVal iMaxWidth As Integer, ByVal iMaxHeight As Integer, ByRef iTotPagine As Integer, ByRef strErrore As String) As Boolean
            Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.GeneraThumbnail(streamIn, streamOut, strEstensioneFile, iNumPagePdf, iMaxWidth, iMaxHeight, iTotPagine)
            Return True
        End Function
        Public Overrides Function GeneraAnteprimaDocumento(ByVal streamIn As IO.Stream, ByRef streamOut As IO.Stream, ByVal strEstensioneFile As String, ByRef strErrore As String) As Boolean
            Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.ElaboraAnteprimaDocumento(streamIn, strEstensioneFile, False)
            Return Lanveren.BusinessObject.GestoreFiles.ClsGestoreFiles.GeneraAnteprimaDocumento(streamIn, streamOut, strEstensioneFile)
        End Function
    End Class

End Class

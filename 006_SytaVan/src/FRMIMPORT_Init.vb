' Lets the user filter documents, search for the ones to import through the entity object, review
' them in a results grid and a rejects grid, tick rows and import the ticked ones. Init stores the
' menu, app, company and parameters, and InitEntity attaches the entity. Both must run before the
' form loads, because InitControls and PulisciFiltri read the entity. Ricerca fills the shared
' dataset dsRicerca through LoadData and binds it with CaricaGriglia. Conferma or
' ImportDaFatturazioneSemplificata then pass the rows flagged "S" to the entity and close the
' form, leaving the outcome in bInserimenti.
Imports SytaVan.CLN__STD
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports BNLBMENU
Imports BNHHNTSP
Imports System.Data.SqlClient
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.BandedGrid
Imports DevExpress.XtraGrid.Views
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraTab
Imports System.Text

Partial Public Class FRMIMPORT
   Inherits FRM__CHIL

   ''' <summary>
   ''' Returns True once the fields are set. If an exception is caught and reported, the function
   ''' ends without a Return, so it yields False.
   ''' </summary>
   Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
      Try

         oMenu = Menu
         oApp = oMenu.App
         ' An empty Ditta means the caller gave no company, so the application's current company
         ' is used instead.
         If Ditta = "" Then
            DittaCorrente = oApp.Ditta
         Else
            DittaCorrente = Ditta
         End If
         InitializeComponent()
         ' Taken right after InitializeComponent, so the form can never shrink below its designed
         ' size.
         Me.MinimumSize = Me.Size

         oPar = Param


         Return True
      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Function

   ''' <summary>
   ''' Must be called before Load, since InitControls, PulisciFiltri and the search all use oCleCofa
   ''' without a null check.
   ''' </summary>
   Public Overridable Sub InitEntity(ByRef cleCofa As CLEQQCOFE)

      oCleCofa = cleCofa

      AddHandler oCleCofa.RemoteEvent, AddressOf GestisciEventiEntity

   End Sub

   Private Sub FRMIMPORT_EntityFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
      ' Detaches the handler so the entity no longer calls into a closed form. The guard covers
      ' forms closed before InitEntity ran.
      If oCleCofa IsNot Nothing Then RemoveHandler oCleCofa.RemoteEvent, AddressOf GestisciEventiEntity
   End Sub

   Public Overridable Sub InitControls()

      Dim d As New DataTable
      Dim dtTemp As New DataTable

      Try
         ' Each step runs inside one Try, so the first failure skips all later setup, including
         ' the script hook at the end; Finally always restores the cursor.
         Me.Cursor = Cursors.WaitCursor

         '----------------------------------------------------------
         'imposto le immagini gestite da STD
         Try
            tlbDocumento.Glyph = Image.FromFile(oApp.ChildImageDir.ToString & "\doc.png")
            tlbStrumenti.Glyph = Image.FromFile(oApp.ChildImageDir.ToString & "\options.png")
            tlbInfo.Glyph = Image.FromFile(oApp.ChildImageDir.ToString & "\Info_icon.png")
            tlbGuida.Glyph = Image.FromFile(oApp.ChildImageDir.ToString & "\help.png")
            tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir.ToString & "\exit.png")
         Catch ex As System.Exception

         End Try

         grvRisultato.NTSSetParam(oMenu, "grvRisultato")
         tm_selezionato.NTSSetParamCHK(oMenu, "selezionato", "S", "N")
         xx_tipork.NTSSetParamSTR(oMenu, "Tipo doc.", 0, True)
         tm_anno.NTSSetParamNUM(oMenu, "Anno documento", "0", 4, 0, 9999)
         tm_serie.NTSSetParamSTR(oMenu, "Serie documento", 0, True)
         tm_numdoc.NTSSetParamNUM(oMenu, "Numero documento", "0", 9, 0, 999999999)
         Tm_ContoVisualizzato.NTSSetParamNUM(oMenu, "Conto cliente", "0", 9, 0, 999999999)
         xx_ragsocVisualizzato.NTSSetParamSTR(oMenu, "Rag. sociale", 0, True)

         xx_pariva.NTSSetParamSTR(oMenu, "Partita iva", 0, True)
         xx_codfisc.NTSSetParamSTR(oMenu, "Codice fiscale", 0, True)
         tm_datdoc.NTSSetParamDATA(oMenu, "Data documento", True)
         tm_tipobf.NTSSetParamNUM(oMenu, "Tipo B/F", "0", 9, 0, 999999999)
         xx_tipobf.NTSSetParamSTR(oMenu, "Descr.Tipo B/F", 0, True)
         xx_totale.NTSSetParamNUM(oMenu, "Totale documento", "#,##0.00", 15)
         ' In-memory lookup for the customer-type combo: the stored code is "A" or "P" and the
         ' grid shows the matching description.
         Dim dt As New DataTable
         dt.Columns.Add("cod", GetType(String))
         dt.Columns.Add("val", GetType(String))
         dt.Rows.Add("A", "Pubblica Amm.")
         dt.Rows.Add("P", "Privato")
         dt.AcceptChanges()
         tm_tipo.NTSSetParamCMB(oMenu, "Tipo cliente", dt, "val", "cod")

         edDaNumero.NTSSetParam(oMenu, "da numero", "0", 9, 0, 999999999)
         edAData.NTSSetParam(oMenu, "da data", False)
         edANumero.NTSSetParam(oMenu, "a numero", "0", 9, 0, 999999999)
         edASerie.NTSSetParam(oMenu, "a serie", 3)
         edAnno.NTSSetParam(oMenu, "anno", "0", 4, 0, 9999)
         edDaConto.NTSSetParamTabe(oMenu, "Da Conto", 4)
         edAConto.NTSSetParamTabe(oMenu, "A Conto", 4)

         edDaSerie.NTSSetParam(oMenu, "da serie", 3)
         edDaData.NTSSetParam(oMenu, "da data", False)

         dtTemp = New DataTable

         '-------------------
         dtTemp = oCleCofa.ocldBase.OpenRecordset("SELECT * FROM LANBERIA_FE_TabTipork")

         ' The selected hh_tipork value is what LoadData passes as the document-type filter.
         cmbTipodoc.DataSource = dtTemp
         cmbTipodoc.ValueMember = "hh_tipork"
         cmbTipodoc.DisplayMember = "hh_descr"
         cmbTipodoc.NTSSetParam(oApp.Tr(Me, 0, "Tipi Documenti"))

         ' The results grid is read-only apart from the selection flag, which is changed through
         ' code.
         grvRisultato.NTSAllowDelete = False
         grvRisultato.NTSAllowInsert = False
         grvRisultato.NTSAllowUpdate = False

         '---------------------------------------
         'Colonne del dataGridScarti
         grvScarto.NTSSetParam(oMenu, "grvScarto")

         ic_anno.NTSSetParamNUM(oMenu, "Anno documento", "0", 4, 0, 9999)
         ic_tipodoc.NTSSetParamSTR(oMenu, "Tipo", 0, True)
         ic_numdoc.NTSSetParamNUM(oMenu, "Numero documento", "0", 9, 0, 999999999)
         ic_serie.NTSSetParamSTR(oMenu, "Serie documento", 0, True)
         ic_datdoc.NTSSetParamDATA(oMenu, "Data documento", True)
         ic_conto.NTSSetParamNUM(oMenu, "Conto cliente", "0", 9, 0, 999999999)
         ic_RagSoc.NTSSetParamSTR(oMenu, "Rag. sociale", 0, True)
         ic_ScartoDesc.NTSSetParamSTR(oMenu, "Desc.Scarto", 0, True, True)

         grvScarto.NTSAllowDelete = False
         grvScarto.NTSAllowInsert = False
         ' Only the rejects grid allows edits, unlike the results grid.
         grvScarto.NTSAllowUpdate = True

         lbScarti.Visible = False
         tbImport.SelectedTabPage = tbImport.TabPages(0)

         '--------------------------------------

         grvScarto.NTSMenuContext = tlbDocumento

         ' Filled later by the first activation, which also disables it.
         edDataInizFE_Estero.NTSSetParam(oMenu, "Data iniz.FE Estero", True)

         '------------------------
         edRegDaNumero.NTSSetParam(oMenu, "reg. da numero", "0", 9, 0, 999999999)
         edRegANumero.NTSSetParam(oMenu, "reg. da numero", "0", 9, 0, 999999999)
         edRegDaData.NTSSetParam(oMenu, "reg. da data", False)
         edRegAData.NTSSetParam(oMenu, "reg. da data", False)

         NTSScriptExec("InitControls", Me)

      Catch ex As System.Exception
         GestErr(ex, Me)
      Finally
         Me.Cursor = Cursors.Default
      End Try

   End Sub

   ''' <summary>
   ''' The description column gets a gradient from SeaShell to LightSalmon, and every other column a
   ''' flat LightSalmon. The column name is compared without regard to case.
   ''' </summary>
   Public Overridable Sub grvScarto_RowCellStyle(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowCellStyleEventArgs) Handles grvScarto.RowCellStyle
      Try

         If e.Column.Name.ToLower = "ic_ScartoDesc".ToLower Then
            e.Appearance.BackColor = Color.SeaShell
            e.Appearance.BackColor2 = Color.LightSalmon
            e.Appearance.ForeColor = Color.Black
         Else
            e.Appearance.BackColor = Color.LightSalmon
            e.Appearance.BackColor2 = Color.LightSalmon
            e.Appearance.ForeColor = Color.Black
         End If

      Catch ex As System.Exception
         GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
      End Try
   End Sub

   Public Overridable Sub grvScarto_CalcRowHeight(sender As Object, e As DevExpress.XtraGrid.Views.Grid.RowHeightEventArgs) Handles grvScarto.CalcRowHeight
      Dim iRigheTesto As Integer = 0
      Dim strScartoDesc As String = ""

      Try
         ' When auto-size is off the grid keeps its default height.
         If bAutoSizeRowHeight = True Then
            strScartoDesc = grvScarto.GetDataRow(e.RowHandle).Item("ic_ScartoDesc").ToString

            ' Height is one MinRowHeight per text line. For example, two line feeds make three
            ' lines, so with MinRowHeight 20 the row is 60 high.
            iRigheTesto = (countString(strScartoDesc, vbLf) + 1) * grvScarto.MinRowHeight

            ' Holds only the height of the row measured last, since each row overwrites it.
            intMaxRowHeight = iRigheTesto

            e.RowHeight = intMaxRowHeight
            Me.grvScarto.InvalidateRow(e.RowHandle)
         End If


      Catch ex As Exception
         GestErr(ex, Me)
      End Try
   End Sub

   Public Overridable Function countString(ByVal inputString As String, ByVal stringToBeSearchedInsideTheInputString As String) As Integer
      ' Regex.Split returns one more piece than there are matches. So "a" & vbLf & "b" gives 2
      ' pieces, and 1 is returned, while an empty string gives 1 piece and 0 is returned. The
      ' search text is read as a regex pattern.
      Return System.Text.RegularExpressions.Regex.Split(inputString, stringToBeSearchedInsideTheInputString).Length - 1
   End Function
   Public Overrides Sub GestisciEventiEntity(sender As Object, ByRef e As BNLBMENU.NTSEventArgs)

      Try

         ' Only this event type is handled here, by showing the file named in the message; all
         ' others go to the base form.
         If e.TipoEvento = "hhntsp_apri_file_sbc" Then
            IS_ShowFileOnSbc(e.Message)
         Else
            Call MyBase.GestisciEventiEntity(sender, e)
         End If

      Catch ex As Exception
         GestErr(ex, Me)
      End Try
   End Sub

#Region "EVENTI SU FORM"


   Public Overridable Sub FRMIMPORT_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
      Try
         Me.Cursor = Cursors.WaitCursor
         ' The order matters: the controls must be set up before PulisciFiltri writes defaults
         ' into them, and SetStato needs the tab page chosen.
         InitControls()

         '------------------------------
         NTSCorreggiTabIndex(Me)
         GctlSetRoules()
         PulisciFiltri()
         tbImport.SelectedTabPage = tbImport.TabPages(0)
         '------------------------------

         SetStato()
      Catch ex As System.Exception
         GestErr(ex, Me)
      Finally
         Me.Cursor = Cursors.Default
         '------------------------------
      End Try

   End Sub

   Public Overridable Sub FRMIMPORT_ActivatedFirst(sender As Object, e As System.EventArgs) Handles Me.ActivatedFirst
      Try
         Dim cDataInizFE_Estero As String = ""
         Dim gruppo As String = ""
         Dim codice As String = ""
         ' The start date is shown for reference only and cannot be edited.
         edDataInizFE_Estero.Enabled = False
         If oCleCofa.GetParamFE(DittaCorrente, 0, "inizioFEEstero", cDataInizFE_Estero, gruppo, codice) Then
            edDataInizFE_Estero.Text = cDataInizFE_Estero
         Else
            ' If the parameter cannot be read, a fixed default date is shown instead.
            edDataInizFE_Estero.Text = "01/01/2019"
         End If
      Catch ex As Exception
         GestErr(ex, Me)
      End Try
   End Sub

#End Region

#Region "EVENTI SU FORM - PULSANTI"

   Public Overridable Sub cmdRicerca_Click(sender As System.Object, e As System.EventArgs) Handles cmdRicerca.Click
      Try

         Ricerca()

      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Sub

   Public Overridable Function Ricerca() As Boolean
      Dim bRisApriAnagrafica As Boolean
      ' Filled by LoadData through ByRef. It names this search run so that CancellaRicerca can
      ' drop that run's work tables.
      Dim nInstId As Int32

      Try
         Me.Cursor = Cursors.WaitCursor

         'provo a caricare i dati...
         If LoadData(nInstId) = False Then
            Return False
         End If

         'se e' tutto ok carico la griglia
         CaricaGriglia()

         'se i troviamo soggetti di tipo privato apro l'anagrafica in sola visione
         bRisApriAnagrafica = ApriAnagraficaExt()
         ' When the customer form was opened, the data may have changed there, so the run is
         ' dropped and the search is done again.
         If bRisApriAnagrafica Then

            'se sono state apportate modifiche ricarico i campi aggiornati nella griglia
            oCleCofa.CancellaRicerca(nInstId)

            'provo a caricare  nuovamente i dati...
            If LoadData(nInstId) = False Then
               Return False
            End If
            CaricaGriglia()
         End If

         'cancello tabelle inutili
         oCleCofa.CancellaRicerca(nInstId)

         Return True

      Catch ex As System.Exception
         GestErr(ex, Me)
      Finally
         Me.Cursor = Cursors.Default
      End Try

   End Function

   Public Overridable Function LoadData(ByRef instid As Integer) As Boolean
      Try
         ' Each filter's text is converted with NTSCInt or NTSCDate, and the entity fills
         ' dsRicerca. If an exception is caught, the function returns False, so Ricerca stops
         ' before binding.
         LoadData = oCleCofa.RicercaFattureDaInserire(CLN__STD.NTSCInt(edAnno.Text), cmbTipodoc.SelectedValue, edDaSerie.Text, edASerie.Text, CLN__STD.NTSCInt(edDaNumero.Text), CLN__STD.NTSCInt(edANumero.Text), CLN__STD.NTSCInt(edDaConto.Text), CLN__STD.NTSCInt(edAConto.Text), CLN__STD.NTSCDate(edDaData.Text), CLN__STD.NTSCDate(edAData.Text), CLN__STD.NTSCInt(edRegDaNumero.Text), CLN__STD.NTSCInt(edRegANumero.Text), CLN__STD.NTSCDate(edRegDaData.Text), CLN__STD.NTSCDate(edRegAData.Text), instid, dsRicerca)
      Catch ex As Exception
         GestErr(ex, Me)
      End Try
   End Function

   Public Overridable Function ApriAnagraficaExt() As Boolean
      Try
         ' Opens the customer form in the "APRI;DACONSOLE" mode for the current company, but only
         ' when the entity reports that a check is needed. It returns True only in that case.
         If (oCleCofa.OpenControlloAnagraExt()) Then
            Dim ricMod As String = "APRI;DACONSOLE"
            oMenu.RunChild("SytaVan", "FRMQQCLIU", "", DittaCorrente, "", "BNQQCLIU", Nothing, ricMod, True, True)
            Return True
         End If

         Return False
      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Function

   Public Overridable Function ImportDaFatturazioneSemplificata() As Boolean

      Try
         Me.Cursor = Cursors.WaitCursor

         ' Runs the full search first, including the possible customer-form step, so the import
         ' works on fresh data.
         If Ricerca() = False Then
            Return False
         End If

         Dim arr As DataRow() = dsRicerca.Tables(IMP_RICERCA).Select("tm_selezionato='S'")
         ' With no selected rows, bInserimenti keeps whatever value it had before and is still
         ' copied to oPar.
         If arr.Length Then
            bInserimenti = oCleCofa.ImportFatture(arr)
         End If
         ' The outcome goes back to the caller through the shared parameter object before the form
         ' closes.
         oPar.bPar1 = bInserimenti

         Me.Close()
         Return bInserimenti

      Catch ex As Exception
         GestErr(ex, Me)
      Finally
         Me.Cursor = Cursors.Default
      End Try
   End Function
#End Region

#Region "METODI PER GESTIONE DATAGRIDE"

   Public Overridable Sub CaricaGriglia()
      Try
         'creo i datasource che gestiscono i datagrid
         dcRicerca.DataSource = dsRicerca.Tables(IMP_RICERCA)
         grRisultato.DataSource = dcRicerca

         dcScarto.DataSource = dsRicerca.Tables(IMP_SCARTI)
         grScarto.DataSource = dcScarto

         ' Button states depend on the row counts just bound, so they are refreshed here.
         SetStato()

      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Sub
#End Region

#Region "PULISCI FILTRI"
   Public Overridable Sub cmdPulisciFiltri_Click(sender As System.Object, e As System.EventArgs) Handles cmdPulisciFiltri.Click
      Try
         PulisciFiltri()
      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Sub

#End Region

#Region "metodi relativi allo stato delle griglie"

   Public Overridable Sub SetStato()

      Try
         ' Select and deselect are enabled only when there are search results and the results tab
         ' is active.
         If dsRicerca IsNot Nothing AndAlso dsRicerca.Tables(IMP_RICERCA).Rows.Count > 0 AndAlso tbImport.SelectedTabPage.Name.ToString.ToLower = "tbpRisultato".ToLower Then
            GctlSetVisEnab(tlbSelezTutto, False)
            GctlSetVisEnab(tlbDeselezTutto, False)
            cmdSelezionaTutto.Enabled = True
            cmdDeselezionaTutto.Enabled = True
         Else
            tlbSelezTutto.Enabled = False
            tlbDeselezTutto.Enabled = False
            cmdSelezionaTutto.Enabled = False
            cmdDeselezionaTutto.Enabled = False
         End If

         ' The rejects label appears only while the rejects table has rows.
         If dsRicerca IsNot Nothing AndAlso dsRicerca.Tables(IMP_SCARTI).Rows.Count > 0 Then
            lbScarti.Visible = True
         Else
            lbScarti.Visible = False
         End If

         ' On the rejects tab the select buttons stay off whatever the first check decided.
         If tbImport.SelectedTabPage.Name.ToString.ToLower = "tbpScarto".ToLower Then
            cmdSelezionaTutto.Enabled = False
            cmdDeselezionaTutto.Enabled = False

            cmdSelezionaTutto.Enabled = False
            cmdDeselezionaTutto.Enabled = False

         End If


         ' This tab page is always hidden, whatever the data.
         tbpEsclusi.Visible = False

      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Sub

#End Region

#Region "metodi utilita di vario genere"
   Public Overridable Sub PulisciFiltri()

      Try
         cmbTipodoc.SelectedIndex = 0

         ' The defaults are the widest ranges: the current year, number and account from 0 to
         ' 999999999, and dates from 01/01/1900 to 31/12/2099. A search without edits therefore
         ' matches the whole year.
         edAnno.Text = Now.Year.ToString
         ' The series length limit and the default series bounds come from the entity, so the
         ' entity must already be attached.
         edDaSerie.nMaxLen = oCleCofa.SerieMaxLen
         edASerie.nMaxLen = oCleCofa.SerieMaxLen
         edDaSerie.Text = oCleCofa.SerieValDaSerie
         edASerie.Text = oCleCofa.SerieValASerie

         edDaNumero.Text = "0"
         edANumero.Text = "999999999"
         edDaConto.Text = "0"
         edAConto.Text = "999999999"
         edDaData.Text = "01/01/1900"
         edAData.Text = "31/12/2099"
         edRegDaNumero.Text = "0"
         edRegANumero.Text = "999999999"
         edRegDaData.Text = "01/01/1900"
         edRegAData.Text = "31/12/2099"
      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Sub

   Public Overridable Sub cmdEsci_Click(sender As System.Object, e As System.EventArgs) Handles cmdEsci.Click
      Try
         Me.Close()
      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Sub

#End Region

#Region "SELEZIONA/DESELEZIONA TUTTO"

   Public Overridable Sub cmdSelezionaTutto_Click(sender As System.Object, e As System.EventArgs) Handles cmdSelezionaTutto.Click
      Try
         SelezionaDeselezionaTutto(True)
      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Sub

   Public Overridable Sub cmdDeselezionaTutto_Click(sender As System.Object, e As System.EventArgs) Handles cmdDeselezionaTutto.Click
      Try
         SelezionaDeselezionaTutto(False)
      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Sub

   Public Overridable Sub SelezionaDeselezionaTutto(bSeleziona As Boolean)
      Dim nRow As Integer
      Try
         Me.Cursor = Cursors.WaitCursor

         If grvRisultato Is Nothing OrElse grvRisultato.RowCount = 0 Then
            Exit Sub
         End If

         ' Writes "S" or "N" into the flag column for row handles 0 to RowCount - 1. The flag
         ' column is the one Conferma and the import later filter on.
         For nRow = 0 To grvRisultato.RowCount - 1
            grvRisultato.SetRowCellValue(nRow, "tm_selezionato", IIf(bSeleziona, "S", "N").ToString)
         Next

         ' Commits the flags so they are not left as pending row changes. The table is then
         ' rebound and the button state refreshed.
         dsRicerca.Tables(IMP_RICERCA).AcceptChanges()

         CaricaGriglia()

      Catch ex As System.Exception
         GestErr(ex, Me)
      Finally
         Me.Cursor = Cursors.Default
      End Try
   End Sub

#End Region

#Region "CONFERMA"
   Public Overridable Sub cmdConferma_Click(sender As System.Object, e As System.EventArgs) Handles cmdConferma.Click
      Try
         Conferma()
         ' Conferma closes the form itself once an import has been attempted. It stays open when
         ' nothing is selected or the user answers No.
      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Sub

   Public Overridable Sub Conferma()
      ' Stays Nothing unless results were loaded.
      Dim arr As DataRow() = Nothing

      Try
         'se non ci sono dati esco
         If dsRicerca Is Nothing Then
            Exit Sub
         End If

         arr = dsRicerca.Tables(IMP_RICERCA).Select("tm_selezionato='S'")

         '------------------------
         'controllo obbligatorieta
         If arr.Length = 0 Then
            oApp.MsgBoxInfo("Non ci sono documenti selezionati")
            Exit Sub
         End If

         If oApp.MsgBoxInfoYesNo_DefYes("Confermi importazione dei documenti selezionati?") = Windows.Forms.DialogResult.No Then
            Exit Sub
         End If

         Me.Cursor = Cursors.WaitCursor

         ' bInserimenti becomes True only if the entity reports a successful import, and a failed
         ' import leaves it unchanged. The form closes either way.
         If oCleCofa.ImportFatture(arr) Then
            bInserimenti = True
         End If

         Me.Close()

      Catch ex As System.Exception
         GestErr(ex, Me)
      Finally
         Me.Cursor = Cursors.Default
      End Try

   End Sub
#End Region

#Region "GESTIONE TOOLBAR E PULSANTI"

   ''' <summary>
   ''' Each toolbar item below only forwards to a form method; any exception is reported through
   ''' GestErr.
   ''' </summary>
   Public Overridable Sub tlbApriDoc_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriDoc.ItemClick
      Try
         ApriDocumento()
      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Sub

   Public Overridable Sub tlbApriAnagraficaCli_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriAnagraficaCli.ItemClick
      Try
         ApriAnagraficaCliente()
      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Sub

   Public Overridable Sub tlbNavigazioneDoc_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNavigazioneDoc.ItemClick
      Try
         NavigazioneDocumentale()
      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Sub

   ''' <summary>
   ''' Same as the select and deselect buttons, but reached from the toolbar.
   ''' </summary>
   Public Overridable Sub tlbSelezTutto_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSelezTutto.ItemClick
      Try
         SelezionaDeselezionaTutto(True)
      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Sub

   Public Overridable Sub tlbDeselezTutto_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDeselezTutto.ItemClick
      Try
         SelezionaDeselezionaTutto(False)
      Catch ex As System.Exception
         GestErr(ex, Me)
      End Try
   End Sub


#End Region

End Class

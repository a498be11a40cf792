' Lookup dialog for searching NSO orders by customer, reference, CIG, CUP and order state. It
' shows the results in a read-only grid and hands the chosen row back to the caller through the
' shared parameter object. Init must run first: it sets the menu, application, company and
' parameters, builds the form and creates the entity that supplies every data read. Load then
' configures the controls, restores the remembered checkboxes and reads the caller's customer and
' CIG list. Search builds a condition string for the entity, and closing saves both checkboxes
' back to the settings.
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.Utils

Partial Public Class FRMQQZNSO
    Inherits FRM__CHIL

   ''' <summary>
   ''' Shared with the caller: Load reads lContoCF and strPar1 from it, and Select writes ctlPar1
   ''' and bPar1 into it before closing.
   ''' </summary>
   Public oParam As CLE__CLDP
   Public oCleZnso As CLEQQZNSO
   ''' <summary>
   ''' Reused on every search; GetDataNSO fills it and its CONTATTI table is bound to the grid
   ''' through dtcHlco.
   ''' </summary>
   Public dsZnso As DataSet = New DataSet
   Public dtcHlco As BindingSource = New BindingSource
   ''' <summary>
   ''' Caller's CIG list taken from strPar1 with each "''" turned into "','", so "'A''B'" becomes
   ''' "'A','B'", ready to sit inside an IN (...) clause.
   ''' </summary>
   Private _strElencoCig As String = String.Empty

   ''' <summary>
   ''' Returns True unless the entity cannot be instantiated, in which case the error is shown and
   ''' False is returned; exceptions are not caught here.
   ''' </summary>
   Public Function Init(ByRef Menu As CLE__MENU, ByVal NomeZoom As String, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
       Dim strErr As String = ""
       Dim RetVal As Object = Nothing
       Init = True

       'Inizializzazione del menù
       oMenu = Menu
       oApp = oMenu.App

       ' A non-empty Ditta argument overrides the application's current company.
       If Ditta <> "" Then
           DittaCorrente = Ditta
       Else
           DittaCorrente = oApp.Ditta
       End If

       'Inizializzazione della ditta
       If Ditta <> "" Then DittaCorrente = Ditta
       oParam = Param

       'Pagina di codice generata automaticamente, non modificare
       InitializeComponent()

       'Pagina di codice aggiunta

       'Set delle size
       Me.MinimumSize = Me.Size

       Me.MinimizeBox = False

       'Istanziamento EntityZoomNSO
       If Not NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQZNSO", "BEQQZNSO", RetVal, strErr) Then
           oApp.MsgBoxErr(oApp.Tr(Me, 127791222142187500, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strErr & "|"))
           Return False
       End If
       
       ' The entity needs app, script and comm objects before use, and InitControls already calls
       ' it, so Init must precede Load; entity events are routed to GestisciEventiEntity.
       oCleZnso = RetVal
       oCleZnso.Init(oApp, oScript, oMenu.oCleComm)
       AddHandler oCleZnso.RemoteEvent, AddressOf GestisciEventiEntity
   End Function

   Public Overridable Sub InitControls()
       ' The begin/end init pair brackets all setup, and the end call still runs when an exception
       ' is caught and passed to GestErr.
       Me.InitControlsBeginEndInit(Me, False)
       Dim dtbStato As DataTable = New DataTable
       Try
           'carica descrizione degli stati degli ordini
           dtbStato = oCleZnso.CaricaStatoOrdineCombo

           'parametri controllo
           edConto.NTSSetParamTabe(oMenu, "Codice cliente", 4)
           edRiferimNSO.NTSSetParam(oMenu, "Riferimento NSO", 500, True)
           edCodiceCig.NTSSetParam(oMenu, "Codice CIG", 500, True)
           edCodiceCup.NTSSetParam(oMenu, "Codice CUP", 500, True)

           'Check
           ckOttimistico.NTSSetParam(oMenu, "Ottimistico", "S", "N")
           ckSoloCigImpegno.NTSSetParam(oMenu, "Considera solo i CIG dell'Impegno Cliente corrente", "S", "N")
           ckCollegaTutte.NTSSetParam(oMenu, "Assegna a tutte le righe dell'impegno non ancora collegate", "S", "N")

           lsStato.NTSSetParam("Stato ordine")
           With lsStato
               .DataSource = dtbStato
               .DisplayMember = "val"
               .ValueMember = "cod"
               ' The second row of the state table is the default selection; its cod value drives
               ' the state filter in the search.
               .SelectedIndex = 1
           End With

           '-------------------------------------------------------------------------
           'Parametri griglia
           '-------------------------------------------------------------------------
           grvZoom.NTSSetParam(oMenu, oApp.Tr(Me, 128230023422444201, "Griglia Contatti"))
           ' Results are view-only: no insert, update or delete from the grid.
           grvZoom.NTSAllowDelete = False
           grvZoom.NTSAllowUpdate = False
           grvZoom.NTSAllowInsert = False
           grvZoom.Enabled = False

           'stato ordine
           or_id_stato.NTSSetParamCMB(oMenu, "Stato ordine", dtbStato, "val", "cod")

           'Lettura Settings Ottimistico
           ckOttimistico.Checked = oMenu.GetSettingBus("BSQQZNSO", "RECENT", ".", "Ottimistico", "-1", " ", "-1")
           ' Both flags are stored as "-1" or "0" and default to "-1", so they start checked when
           ' nothing is saved yet.
           ckSoloCigImpegno.Checked = oMenu.GetSettingBus("BSQQZNSO", "RECENT", ".", "SoloCigImpegno", "-1", " ", "-1")

           'Abilito selezione del CIG 
           If oMenu.GetSettingBus("BSQQZNSO", "OPZIONI", ".", "AttivaSelezioneCig", "0", " ", "0") Then
               ' The CIG checkbox can be changed only when the AttivaSelezioneCig option is set;
               ' otherwise the following line forces it checked, so the caller's CIG list always
               ' filters the search.
               ckSoloCigImpegno.Enabled = True
           End If

           'Se il check solo cig impegno è disabilitato lo forzo a selezionato
           If Not ckSoloCigImpegno.Enabled Then ckSoloCigImpegno.Checked = True

           ' Lets a custom script adjust the controls after the standard setup.
           NTSScriptExec("InitControls", Me)

       Catch ex As Exception
           GestErr(ex, Me)
       End Try
       Me.InitControlsBeginEndInit(Me, True)
   End Sub

   Private Sub edConto_ValidatedAndChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles edConto.ValidatedAndChanged
       Dim blnVal As Boolean
       Try
           ' A zero or non-numeric code clears the description; otherwise ValCodiceDb looks the
           ' customer up in ANAGRA and fills lbDesconto.
           If NTSCInt(edConto.Text) = 0 Then
               lbDesconto.Text = String.Empty
           Else
               blnVal = oMenu.ValCodiceDb(edConto.Text, Me.DittaCorrente, "ANAGRA", "N", lbDesconto.Text, Nothing)

               If Not blnVal Then
                   oApp.MsgBoxExclamation("Codice cliente non trovato")
               End If
           End If
       Catch ex As Exception
           GestErr(ex, Me)
       End Try
   End Sub

   Public Overridable Sub FRMQQZNSO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
       Try
           InitControls()
           ' With no parameter object, no customer or CIG list is preset.
           If Not oParam Is Nothing Then
               edConto.Text = oParam.lContoCF.ToString
               If oParam.strPar1 <> String.Empty Then _strElencoCig = oParam.strPar1.Replace("''", "','")
           End If
           ' Rules and defaults are applied after the caller's values, so they act on the filled
           ' fields.
           GctlSetRoules()
           GctlApplicaDefaultValue()
       Catch ex As Exception
           GestErr(ex, Me)
       End Try
   End Sub

   Public Overridable Sub FRMQQZNSO_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
       Try
           ' F5 opens the standard zoom for the focused control.
           If e.KeyCode = Keys.F5 Then NTSCallStandardZoom()
       Catch ex As Exception
           GestErr(ex, Me)
           Exit Sub
       End Try
   End Sub

   Public Overridable Sub FRMQQZNSO_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
       'Scrittura del Settings RECENT
       If ckOttimistico.Checked = True Then
           ' Written in the same "-1"/"0" format that InitControls reads back.
           oMenu.SaveSettingBus("BSQQZNSO", "RECENT", ".", "Ottimistico", "-1", " ", True, True)
       Else
           oMenu.SaveSettingBus("BSQQZNSO", "RECENT", ".", "Ottimistico", "0", " ", True, True)
       End If

       If ckSoloCigImpegno.Checked = True Then
           oMenu.SaveSettingBus("BSQQZNSO", "RECENT", ".", "SoloCigImpegno", "-1", " ", True, True)
       Else
           oMenu.SaveSettingBus("BSQQZNSO", "RECENT", ".", "SoloCigImpegno", "0", " ", True, True)
       End If
   End Sub

   Public Overridable Sub cmdRicerca_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRicerca.Click
       Dim strWhere As String = ""
       Try
           Me.ValidaLastControl()

           ' Each condition ends with a "§" separator, which the entity receives together with the
           ' whole string.
           If NTSCInt(edConto.Text) <> 0 Then strWhere &= "or_conto_bus_intestatario_fattura = " & NTSCInt(edConto.Text) & "§"

           If edRiferimNSO.Text <> "" Then strWhere &= "or_id like " & CampoTesto(edRiferimNSO.Text, True) & "§"
           If edCodiceCig.Text <> "" Then strWhere &= "or_originator_document_reference_id like " & CampoTesto(edCodiceCig.Text, True) & "§"
           If edCodiceCup.Text <> "" Then strWhere &= "dr_id_cup like " & CampoTesto(edCodiceCup.Text, True) & "§"

           ' Applied only when the caller supplied a non-empty CIG list.
           If ckSoloCigImpegno.Checked AndAlso _strElencoCig <> String.Empty Then strWhere &= " or_originator_document_reference_id IN (" & _strElencoCig & ")§"

           'lettura stato ordine selezionato
           If NTSCInt(CType(lsStato.SelectedItem, DataRowView)("cod")) = 0 Then strWhere &= " or_id_stato <= 2 "
           ' State code 0 adds " or_id_stato <= 2 " with no separator; any positive code filters
           ' that exact state. Example: customer 123 and state 3 give
           ' "or_conto_bus_intestatario_fattura = 123§ or_id_stato = 3§".
           If NTSCInt(CType(lsStato.SelectedItem, DataRowView)("cod")) > 0 Then strWhere &= " or_id_stato = " & NTSCInt(CType(lsStato.SelectedItem, DataRowView)("cod")) & "§"

           ' Drops the last character, which is the trailing "§" in the example above, or the
           ' trailing space when state code 0 was chosen.
           If strWhere.Length > 0 Then strWhere = strWhere.Substring(0, strWhere.Length - 1)

           Me.Cursor = Cursors.WaitCursor

           'apro il recordset
           oCleZnso.GetDataNSO(Me.DittaCorrente, strWhere, dsZnso)

           dtcHlco.DataSource = dsZnso.Tables("CONTATTI") 'passo il datatable punto alla binding source 
           ' Marks the loaded rows as unchanged so the fresh result carries no pending edits.
           dsZnso.AcceptChanges()

           grZoom.DataSource = dtcHlco

           ' With no rows, the user is told and focus returns to the customer field.
           If grvZoom.RowCount > 0 Then
               grvZoom.Focus()
           Else
               oApp.MsgBoxInfo(oApp.Tr(Me, 127791222142968750, "La ricerca non ha restituito nessun risultato"))
               Me.edConto.Focus()
           End If

           Me.Cursor = Cursors.Default

       Catch ex As Exception
           ' The cursor is restored on error as well, since the normal reset is skipped.
           Me.Cursor = Cursors.Default
           GestErr(ex, Me)
       End Try
   End Sub

   Public Overridable Sub cmdAnnulla_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAnnulla.Click
       Me.Close()
   End Sub

   Public Overridable Sub cmdSeleziona_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSeleziona.Click
       Try
           ' Does nothing without a current row, and rejects orders whose state is EVASO or
           ' CHIUSO_A_SALDO.
           If grvZoom.NTSGetCurrentDataRow Is Nothing Then Exit Sub
           If NTSCInt(grvZoom.NTSGetCurrentDataRow("or_id_stato")) = CLDHHBUSF.StatoNSO.EVASO Or NTSCInt(grvZoom.NTSGetCurrentDataRow("or_id_stato")) = CLDHHBUSF.StatoNSO.CHIUSO_A_SALDO Then
               oApp.MsgBoxExclamation("Non è possibile selezionare un ordine Evaso o Chiuso a saldo")
               Exit Sub
           End If

           ' The caller receives the row itself plus whether to link all unlinked lines of the
           ' commitment.
           oParam.ctlPar1 = grvZoom.NTSGetCurrentDataRow
           oParam.bPar1 = ckCollegaTutte.Checked
           Me.Close()
       Catch ex As Exception
           GestErr(ex, Me)
       End Try
   End Sub

   ''' <summary>
   ''' Builds a LIKE pattern: a trailing "*" is dropped when the text is longer than one character,
   ''' "%" is appended, and a leading "%" is added too when Ottimistico is checked. The result goes
   ''' through CStrSQL, then "?" becomes "_" and "*" becomes "%". Example: "A?C*" with Ottimistico
   ''' off gives "A_C%". On error "''" is returned.
   ''' </summary>
   Public Overridable Function CampoTesto(ByVal strTesto As String, Optional ByVal bApplicaPerc As Boolean = False) As String
       Dim strRet As String = ""
       Dim strPerc As String = ""
       Try
           If bApplicaPerc = True Then strPerc = "%"
           If strTesto.Length > 1 AndAlso strTesto.Substring(strTesto.Length - 1, 1) = "*" Then
               strTesto = strTesto.Substring(0, strTesto.Length - 1)
           End If

           If ckOttimistico.Checked Then
               strRet = CStrSQL(strPerc & strTesto & strPerc)
           Else
               strRet = CStrSQL(strTesto & strPerc)
           End If
           strRet = strRet.Replace("?", "_").Replace("*", "%")
           CampoTesto = strRet
       Catch ex As Exception
           GestErr(ex, Me)
           Return "''"
       End Try
   End Function

   Public Overridable Sub grZoom_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles grZoom.MouseDoubleClick
       Try
           ' A double-click on the grid behaves exactly like the Select button.
           cmdSeleziona_Click(Me, Nothing)
       Catch ex As Exception
           GestErr(ex, Me)
           Exit Sub
       End Try
   End Sub

End Class

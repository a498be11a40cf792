' Edits a list of rules and each rule's parameter rows. Both tables are loaded by the CLEQQMAPX
' entity into one DataSet and shown in two grids through two BindingSources. Init must run before
' the form is shown, because it creates the entity from the BNQQMAPX/BEQQMAPX libraries and
' subscribes to its events. Load then sets up the controls and calls LoadGrid, which rebuilds the
' DataSet and rebinds both grids. When the focused rule changes, the parameter combos and rows
' reload for that rule's XML section, and each toolbar command acts on whichever grid has focus.
' Saving goes through Salva, which asks for confirmation, validates through the entity, links new
' parameter rows to the focused rule with consecutive line numbers, and then persists through the
' entity.
Partial Public Class FRMQQMAPX
    Inherits FRM__CHIL
    'Dichiarati
    Public oCallParams As CLE__CLDP
    ''' <summary>
    ''' Entity created in Init; every load, save, restore, duplicate and lookup query in this form
    ''' goes through it.
    ''' </summary>
    Public oCleMapx As CLEQQMAPX
    ''' <summary>
    ''' Replaced by a new DataSet on every LoadGrid call, so anything holding a table from the
    ''' previous DataSet must be rebound afterwards.
    ''' </summary>
    Public dsRegole As DataSet
    ''' <summary>
    ''' Kept across reloads; Ripristina passes its Position and Filter to the entity and restores
    ''' its Position after rebinding.
    ''' </summary>
    Public dcRegole As New BindingSource
    Public dcRegoleDett As New BindingSource
    ''' <summary>
    ''' Key of the rule table inside dsRegole; also passed to the entity's Init.
    ''' </summary>
    Const strNomeTabellaPrincipale As String = "LANBERIA_FE_Map_Xml_Regole"
    ''' <summary>
    ''' Key of the parameter table inside dsRegole; assigned to the entity as NomeTabellaRighe
    ''' before each ApriRegole call.
    ''' </summary>
    Const strNomeTabellaRighe As String = "LANBERIA_FE_Map_Xml_RegoleDett"

#Region " Init "
    ''' <summary>
    ''' Stores the menu and application, picks the company (a non-empty Ditta argument wins over the
    ''' application's one), builds the controls and loads the entity. Returns False if the entity
    ''' libraries cannot be instantiated or the entity's own Init fails, so the caller should not
    ''' show the form in that case.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        GctlTipoDoc = ""

        'Inizializzazione dei componenti
        InitializeComponent()

        ' The designer size becomes the minimum, so the window can grow but never shrink below its
        ' initial layout.
        MinimumSize = Size

        Dim localMessage As String = ""
        Dim bResult As Object = Nothing

        'ISTANZA DLL lato client nell'application folder dell'utente
        '###########################################################
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQMAPX", "BEQQMAPX", bResult, localMessage) Then
            oApp.MsgBoxErr(oApp.Tr(Me, 0, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & localMessage & "|"))
            Return False
        Else
            ' The handler is attached before the entity's Init, so events the entity raises during
            ' initialization already reach GestisciEventiEntity.
            oCleMapx = CType(bResult, CLEQQMAPX)
            AddHandler oCleMapx.RemoteEvent, AddressOf GestisciEventiEntity
            If Not oCleMapx.Init(oApp, oScript, oMenu.oCleComm, strNomeTabellaPrincipale, False, "", "") Then
                Return False
            Else
                Return True
            End If
        End If
    End Function
    ''' <summary>
    ''' Sets type, length, range and default for each editor of both grids, between the begin/end
    ''' init calls. The inner Try ignores icon loading errors, so a missing image file leaves a
    ''' blank button instead of stopping the setup.
    ''' </summary>
    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)

        Try
            Try
                'Carica le icone
                tlbNuovo.Glyph = Image.FromFile(oApp.ChildImageDir & "\new.png")
                tlbSalva.Glyph = Image.FromFile(oApp.ChildImageDir & "\save.png")
                tlbCancella.Glyph = Image.FromFile(oApp.ChildImageDir & "\delete.png")
                tlbRipristina.Glyph = Image.FromFile(oApp.ChildImageDir & "\restore.png")
                tlbZoom.Glyph = Image.FromFile(oApp.ChildImageDir & "\zoom.png")
                tlbGuida.Glyph = Image.FromFile(oApp.ChildImageDir & "\help.png")
                tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir & "\exit.png")
                tlbDuplica.Glyph = Image.FromFile(oApp.ChildImageDir & "\duplica.png")
            Catch ex As System.Exception
            End Try

            'Setta le caption della toolbar
            tlbMain.NTSSetToolTip()

            'REGOLE
            '######################################################
            grvRegola.NTSSetParam(oMenu, "Regole")

            'Inizializza la classe
            'NTSSetparamNUM(oMenu,                        caption,                 campoDefault,colonne,decimali,valoremin,              valoremax)
            codditt.NTSSetParamSTR(oMenu, codditt.Caption, 0, False)
            ' Per the template comment above: default "0", 9 columns, 0 decimals, range 0 to
            ' 999999999; the same pattern is used for every id and order field.
            rg_idregola.NTSSetParamNUM(oMenu, rg_idregola.Caption, "0", 9, 0, 999999999)

            ' The account zoom stays visible; Zoom handles this column with the ZOOMANAGRA lookup.
            rg_conto.NTSSetParamNUMTabe(oMenu, rg_conto.Caption, 3)
            rg_conto.NTSForzaVisZoom = True

            xx_conto_desc.NTSSetParamSTR(oMenu, xx_conto_desc.Caption, 0, True)
            xx_conto_desc.Enabled = False

            rg_idtipoopz.NTSSetParamSTR(oMenu, rg_idtipoopz.Caption, 1, False)
            ' Display column for the operation type: its zoom writes the code into rg_idtipoopz
            ' and the description here.
            xx_tipoopz.NTSSetParamSTR(oMenu, rg_idtipoopz.Caption, 0, False)
            xx_tipoopz.NTSForzaVisZoom = True

            rg_ordineapp.NTSSetParamNUM(oMenu, rg_ordineapp.Caption, "0", 9, 0, 999999999)

            rg_dtiniziovalidita.NTSSetParamDATA(oMenu, rg_dtiniziovalidita.Caption, True)
            rg_dtfinevalidita.NTSSetParamDATA(oMenu, rg_dtfinevalidita.Caption, True)

            rg_note.NTSSetParamSTR(oMenu, rg_note.Caption, 0, True, True)

            CaricaCombo()

            'PARAMETRI
            '######################################################
            grvParametri.NTSSetParam(oMenu, "Parametri")

            'Inizializza la classe
            'NTSSetparamNUM(oMenu, caption, campoDefault, colonne, decimali, valoremin, valoremax)
            dr_idregola.NTSSetParamNUM(oMenu, dr_idregola.Caption, "0", 9, 0, 999999999)
            dr_riga.NTSSetParamNUM(oMenu, dr_riga.Caption, "0", 9, 0, 999999999)
            dr_idsezdett.NTSSetParamSTR(oMenu, dr_idtabellabus.Caption, 0)

            ' Value and field name accept up to 5000 characters.
            dr_valore.NTSSetParamSTR(oMenu, dr_valore.Caption, 5000, True)
            dr_campo.NTSSetParamSTR(oMenu, dr_campo.Caption, 5000, True)
            dr_campo.NTSForzaVisZoom = True

            'NTSSetparamNUM(oMenu, caption, campoDefault, colonne, decimali, valoremin, valoremax)
            dr_ordineapp.NTSSetParamNUM(oMenu, dr_ordineapp.Caption, "0", 9, 0, 999999999)

            'Stato readonly dei controlli
            rg_idregola.Enabled = False
            dr_idregola.Enabled = False


            ' Runs the script hook after the standard setup, so a script sees the controls already
            ' configured.
            NTSScriptExec("InitControls", Me)
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try

        ' Reached even after an error, because the Catch above reports the exception and does not
        ' rethrow.
        InitControlsBeginEndInit(Me, True)
    End Sub
    ''' <summary>
    ''' The entity event "hhntsp_apri_file_sbc" opens the file named in e.Message through the
    ''' entity. All other events go to the base handler.
    ''' </summary>
    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            If e.TipoEvento = "hhntsp_apri_file_sbc" Then
                oCleMapx.IS_ShowFileOnSbcBF(Me, e.Message)
            Else
                MyBase.GestisciEventiEntity(sender, e)
            End If
        Catch ex As System.Exception
            GestErr(ex, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Asks the entity to update the business database, with level index and connection count both
    ''' 0. It then checks the versions of BDQQMAPX, BEQQMAPX and this form's assembly, in that
    ''' order. It returns False at the first check that succeeds and requests a restart, and True
    ''' when none does. A check that returns False counts as no restart, because AndAlso skips the
    ''' flag.
    ''' </summary>
    Public Overridable Function VerificaComponentiBf() As Boolean
        Dim ris As Boolean
        Dim idxForzaLivelloSbc As Integer = 0
        Dim numConnDaBDForzare As Integer = 0

        oCleMapx.AggiornaDatabaseBusiness(idxForzaLivelloSbc, numConnDaBDForzare)

        Dim myAss As System.Reflection.Assembly
        Dim strVersioneSbc As String = ""
        Dim bRiavvio As Boolean = False

        myAss = GetAssemblyByName("BDQQMAPX")
        If VerificaVersioneDll(myAss.GetName().Name, myAss.GetName().Version.ToString(), strVersioneSbc, bRiavvio) AndAlso bRiavvio = True Then
            ris = False
        Else
            myAss = GetAssemblyByName("BEQQMAPX")
            If VerificaVersioneDll(myAss.GetName().Name, myAss.GetName().Version.ToString(), strVersioneSbc, bRiavvio) AndAlso bRiavvio = True Then
                ris = False
            Else
                myAss = GetType(FRMQQMAPX).Assembly
                If VerificaVersioneDll(myAss.GetName().Name, myAss.GetName().Version.ToString(), strVersioneSbc, bRiavvio) AndAlso bRiavvio = True Then
                    ris = False
                Else
                    If Not myAss Is Nothing Then
                        myAss = Nothing
                    End If
                    ris = True
                End If
            End If
        End If

        Return ris

    End Function
    ''' <summary>
    ''' Thin delegate to the entity, kept Overridable so a derived form can change the version
    ''' policy.
    ''' </summary>
    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
        Return oCleMapx.VerificaVersioneDll(strNomeDll, strVersioneDll, strNuovaVersioneDll, bEseguiRiavvio)
    End Function
    ''' <summary>
    ''' Loads by simple assembly name; Assembly.Load throws if the assembly cannot be found.
    ''' </summary>
    Public Overridable Function GetAssemblyByName(ByVal name As String) As System.Reflection.Assembly
        Return System.Reflection.Assembly.Load(name)
    End Function
#End Region

    ''' <summary>
    ''' Controls and combos are configured before LoadGrid binds data, so the grid columns already
    ''' have their editors when rows appear.
    ''' </summary>
    Public Overridable Sub FRMQQMAPX_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            InitControls()
            GctlSetRoules()
            LoadGrid()
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Pending changes go through Salva and its confirmation prompt. Salva's result is not used, so
    ''' the close goes ahead whether the save succeeded, was declined or failed validation.
    ''' </summary>
    Public Overridable Sub FRMQQMAPX_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing

        If oCleMapx.RecordIsChanged Then
            Salva()
        End If

    End Sub
    ''' <summary>
    ''' Exceptions are swallowed, for example when dsRegole was never created because Init or Load
    ''' stopped early.
    ''' </summary>
    Public Overridable Sub FRMQQMAPX_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            dcRegole.Dispose()
            dcRegoleDett.Dispose()
            dsRegole.Dispose()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Leaving an edited rule row saves it; if Salva returns False, the row update is refused and
    ''' the user stays on the row.
    ''' </summary>
    Public Overridable Sub grvRegola_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvRegola.NTSBeforeRowUpdate
        Try
            If Not Salva() Then
                e.Allow = False
            End If
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Each focus change reloads the parameter combos and rows for the newly focused rule.
    ''' </summary>
    Public Overridable Sub grvRegola_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvRegola.NTSFocusedRowChanged
        Try
            CaricaRegoleDettaglio()
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Changing the value type clears table, field and value on the current row (0, "", ""). "F"
    ''' (Fisso) enables only the value; "C" (Campo) enables table and field and disables the value.
    ''' These are the same rules ImpostaColonnaRiga applies on focus change.
    ''' </summary>
    Public Overridable Sub grvParametri_NTSCellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs) Handles grvParametri.NTSCellValueChanged
        Try
            If NTSCStr(e.Column.Name).Trim = "dr_tipovalore" Then
                If Not grvParametri.NTSGetCurrentDataRow() Is Nothing Then
                    grvParametri.NTSGetCurrentDataRow()("dr_idtabellabus") = 0
                    grvParametri.NTSGetCurrentDataRow()("dr_campo") = ""
                    grvParametri.NTSGetCurrentDataRow()("dr_valore") = ""
                End If

                If NTSCStr(e.Value).Trim = "F" Then
                    dr_idtabellabus.Enabled = False
                    dr_campo.Enabled = False
                    dr_valore.Enabled = True
                ElseIf NTSCStr(e.Value).Trim = "C" Then
                    dr_idtabellabus.Enabled = True
                    dr_campo.Enabled = True
                    dr_valore.Enabled = False
                End If
            End If
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub
    Public Overridable Sub grvParametri_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvParametri.NTSFocusedRowChanged
        Try
            ImpostaColonnaRiga()
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Parameters need a rule with a non-zero id, meaning one already saved. Example: a new rule
    ''' with rg_idregola 0 shows the warning and refuses the row update. Salva still runs after the
    ''' check.
    ''' </summary>
    Public Overridable Sub grvParametri_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvParametri.NTSBeforeRowUpdate
        Try
            If grvRegola.NTSGetCurrentDataRow() Is Nothing Or
                (Not grvRegola.NTSGetCurrentDataRow() Is Nothing AndAlso NTSCInt(grvRegola.NTSGetCurrentDataRow()("rg_idregola")) = 0) Then
                oApp.MsgBoxExclamation("Attenzione! Salvare la regola prima di inserire i parametri")
                e.Allow = False
            End If

            If Not Salva() Then
                e.Allow = False
            End If
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a row to the focused grid; with neither grid focused nothing happens.
    ''' </summary>
    Public Overridable Sub tlbNuovo_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbNuovo.ItemClick
        Try
            If grvRegola.Focused Then
                grvRegola.NTSNuovo()
            ElseIf grvParametri.Focused Then
                grvParametri.NTSNuovo()
            End If
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub
    Public Overridable Sub tlbSalva_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub
    Public Overridable Sub tlbCancella_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
        Try
            Elimina()
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub
    Public Overridable Sub tlbRipristina_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            Ripristina()
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub
    Public Overridable Sub tlbZoom_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
        Try
            Zoom()
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Sends F1 so the form's standard help handling opens the guide.
    ''' </summary>
    Public Overridable Sub tlbGuida_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        SendKeys.Send("{F1}")
    End Sub
    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Close()
    End Sub
    Public Overridable Sub tlbDuplica_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbDuplica.ItemClick
        Try
            Duplica()
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub

#Region " Combo "
    ''' <summary>
    ''' Fills the rule and parameter combos; each NTSSetParamCMB call takes the display column
    ''' first, then the value column. The bill/invoice type list gets a "(Tutti)" entry with code 0
    ''' at the top. The value type list is built in memory with codes F and C.
    ''' </summary>
    Public Overridable Sub CaricaCombo()
        Try
            'Combo Tipo documento
            Dim tbTipiDocumento As New DataTable
            oCleMapx.GetTipiDocumento(tbTipiDocumento)
            rg_tipork.NTSSetParamCMB(oMenu, rg_tipork.Caption, tbTipiDocumento, "hh_descr", "hh_tipork")

            'Combo Tipo bolla/fattura
            Dim tbTipiBollaFatt As New DataTable
            oCleMapx.GetTipiBollaFattura(DittaCorrente, tbTipiBollaFatt)

            Dim dr1 As DataRow = tbTipiBollaFatt.NewRow()
            dr1("tb_codtpbf") = 0
            dr1("tb_destpbf") = "(Tutti)"

            tbTipiBollaFatt.Rows.InsertAt(dr1, 0)
            ' AcceptChanges turns the inserted placeholder into an unchanged row, so it is not
            ' treated as a pending addition.
            tbTipiBollaFatt.AcceptChanges()

            rg_codtpbf.NTSSetParamCMB(oMenu, rg_codtpbf.Caption, tbTipiBollaFatt, "tb_destpbf", "tb_codtpbf")

            'Combo Sezioni XML
            Dim tbSezioniMappaXml As New DataTable
            oCleMapx.GetSezioni(tbSezioniMappaXml)
            rg_idsezxml.NTSSetParamCMB(oMenu, rg_idsezxml.Caption, tbSezioniMappaXml, "xx_sezxmldescr", "sz_idsezxml")

            'Combo tipo valore
            Dim tbTipoValore As New DataTable
            tbTipoValore.Columns.Add("cod", GetType(String))
            tbTipoValore.Columns.Add("val", GetType(String))
            tbTipoValore.Rows.Add(New Object() {"F", "Fisso"})
            tbTipoValore.Rows.Add(New Object() {"C", "Campo"})
            tbTipoValore.AcceptChanges()

            dr_tipovalore.NTSSetParamCMB(oMenu, dr_tipovalore.Caption, tbTipoValore, "val", "cod")

        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub
    ''' <summary>
    ''' Detail combos depend on the XML section of the focused rule. The business table list gets a
    ''' "(nessuna)" entry with code 0, which matches the 0 written to dr_idtabellabus when the value
    ''' type changes.
    ''' </summary>
    Public Overridable Sub CaricaComboDettagli(lIdSezioneXml As Integer)
        Try
            Dim tbSezioniMappaXmlDett As New DataTable
            oCleMapx.GetSezioniDett(lIdSezioneXml, tbSezioniMappaXmlDett)
            dr_idsezdett.NTSSetParamCMB(oMenu, dr_idsezdett.Caption, tbSezioniMappaXmlDett, "xx_sezdettdescr", "sf_idsezdett")

            Dim tbTabelleBusiness As New DataTable
            oCleMapx.GetTabelleBus(lIdSezioneXml, tbTabelleBusiness)

            Dim drTb As DataRow = tbTabelleBusiness.NewRow()
            drTb("tx_idtabellabus") = 0
            drTb("tx_descrizione") = "(nessuna)"

            tbTabelleBusiness.Rows.InsertAt(drTb, 0)
            tbTabelleBusiness.AcceptChanges()

            dr_idtabellabus.NTSSetParamCMB(oMenu, dr_idtabellabus.Caption, tbTabelleBusiness, "tx_descrizione", "tx_idtabellabus")

        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub
#End Region

#Region " Salva "
    ''' <summary>
    ''' Validation is delegated to the entity; if it throws, the error is reported and the function
    ''' returns its default False, so Salva aborts.
    ''' </summary>
    Public Overridable Function TestPreSalva() As Boolean
        Try
            Return oCleMapx.TestPreSalvaRegole()
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Function
    ''' <summary>
    ''' ValidaLastControl commits the editor being typed in, so RecordIsChanged sees it; with no
    ''' changes the result is True without a prompt. Yes runs the entity test, the control check and
    ''' SalvaRegola, stopping at the first failure. No calls Ripristina, which asks again, and
    ''' returns True; any other answer returns True without saving.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            ValidaLastControl()
            If oCleMapx.RecordIsChanged Then
                Select Case oApp.MsgBoxInfoYesNo_DefYes(oApp.Tr(Me, 128491173732343160, "Confermi il salvataggio?"))
                    Case System.Windows.Forms.DialogResult.Yes
                        If Not TestPreSalva() Then
                            Return False
                        End If

                        If Not GctlControllaOutNotEqual() Then
                            Return False
                        End If

                        If Not SalvaRegola() Then
                            Return False
                        End If
                    Case System.Windows.Forms.DialogResult.No
                        'Annulla le modifiche
                        Ripristina()
                    Case Else
                        Return True
                End Select
            End If

            Return True

        Catch EX As System.Exception
            GestErr(EX, Me)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' When the focused rule already has an id, every Added row of the parameter table is tied to
    ''' it and numbered after the rule's highest dr_riga. Example: rule 7 with rows up to dr_riga 3
    ''' and two new rows gives dr_riga 4 and 5 with dr_idregola 7. A rule with id 0 is saved first
    ''' and then the grid reloads, so the id assigned on save appears.
    ''' </summary>
    Public Overridable Function SalvaRegola() As Boolean
        Dim bDuplica As Boolean = False

        Try
            'cerca le nuove righe aggiunte e le collega alla regola corrente
            If Not grvRegola.NTSGetCurrentDataRow() Is Nothing Then
                Dim idRiferimento As Integer = NTSCInt(grvRegola.NTSGetCurrentDataRow()("rg_idregola"))

                If idRiferimento <> 0 Then 'testata già salvata

                    Dim dtPs As DataTable = dsRegole.Tables(strNomeTabellaRighe)
                    'Prendo la riga con l'ordine maggiore
                    Dim drFiglieDB() As DataRow = dtPs.Select("dr_idregola=" & idRiferimento, "dr_riga desc")

                    ' Selects Added rows regardless of their current dr_idregola, so new rows
                    ' typed under any rule are renumbered under the focused one.
                    Dim drFiglieNew() As DataRow = dtPs.Select("", "", DataViewRowState.Added)
                    Dim idxRiga As Integer = 0
                    If drFiglieDB.Length <> 0 Then
                        idxRiga = NTSCInt(drFiglieDB(0)("dr_riga"))
                    End If

                    For i As Integer = 0 To drFiglieNew.Length - 1
                        idxRiga += 1
                        drFiglieNew(i)("dr_idregola") = idRiferimento
                        drFiglieNew(i)("dr_riga") = idxRiga
                    Next
                Else
                    bDuplica = True
                End If
            End If

            If Not oCleMapx.SalvaRegola Then
                'Torna indietro se non salvata
                Return False
            End If

            If bDuplica Then
                'RICARICO IL DATASET
                LoadGrid()
            End If

            ' Reloads the parameter rows so the grid shows what was stored, including the assigned
            ' line numbers.
            CaricaRegoleDettaglio()

            Return True

        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Function
    ''' <summary>
    ''' Reads the rule id and XML section from the focused rule row. The detail combos load before
    ''' the rows, so the lookup columns can resolve the new rows' values.
    ''' </summary>
    Public Overridable Function CaricaRegoleDettaglio() As Boolean
        Try
            Dim lIdRegola As Integer = NTSCInt(grvRegola.GetFocusedRowCellValue(rg_idregola))
            Dim lIdSezioneXml As Integer = NTSCInt(grvRegola.GetFocusedRowCellValue(rg_idsezxml))

            CaricaComboDettagli(lIdSezioneXml)
            oCleMapx.CaricaRigheDettaglio(dsRegole, lIdRegola)


            Return True
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Function
#End Region

#Region " Ripristina "
    ''' <summary>
    ''' After confirmation, restores the current row of the focused grid. The entity receives the
    ''' BindingSource position and filter. LoadGrid then replaces the DataSet, so the position is
    ''' saved first and reapplied after the rebind.
    ''' </summary>
    Public Overridable Sub Ripristina()
        Try
            ValidaLastControl()
            Dim rispRipristina As DialogResult
            Dim myPos As Integer = 0

            rispRipristina = oApp.MsgBoxInfoYesNo_DefYes("Ripristinare le modifiche apportate?")
            Select Case rispRipristina
                Case System.Windows.Forms.DialogResult.Yes
                    'Cosa ripristino?
                    If grvRegola.Focused Then
                        If Not grvRegola.NTSRipristinaRigaCorrenteBefore(dcRegole) Then Exit Sub

                        oCleMapx.Ripristina(dcRegole.Position, dcRegole.Filter)
                        grvRegola.NTSRipristinaRigaCorrenteAfter()
                        myPos = dcRegole.Position
                        LoadGrid()
                        dcRegole.Position = myPos

                    ElseIf grvParametri.Focused Then
                        If Not grvParametri.NTSRipristinaRigaCorrenteBefore(dcRegoleDett) Then Exit Sub

                        oCleMapx.Ripristina(dcRegoleDett.Position, dcRegoleDett.Filter)
                        grvParametri.NTSRipristinaRigaCorrenteAfter()
                        myPos = dcRegoleDett.Position
                        LoadGrid()
                        dcRegoleDett.Position = myPos

                    End If

                Case System.Windows.Forms.DialogResult.No
                    Exit Sub
                Case Else
                    Exit Sub
            End Select

        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub
#End Region

#Region " Zoom "
    ''' <summary>
    ''' The zoom dialog is created up front and disposed in Finally, on every path including the
    ''' early exit. The rule grid handles the account and operation type columns, and the parameter
    ''' grid handles the field column. Every other column falls back to the standard zoom.
    ''' </summary>
    Public Overridable Sub Zoom()
        Dim frmZoom As FRMQQZOOM = Nothing
        Try

            frmZoom = New FRMQQZOOM
            Dim stmp() As String = Nothing
            Dim strsqlTabella As String = Nothing
            Dim strsqlWhere As String = Nothing
            If NTSFindControlForZoom() Is Nothing Then
                Exit Sub
            End If
            Dim clddp As New CLE__CLDP

            If grvRegola.Focused Then
                If grvRegola.FocusedColumn.Name.ToLower = "rg_conto" Then
                    Dim strVal As String
                    strVal = NTSCStr(grvRegola.EditingValue)

                    ' The account uses the standard registry zoom with type "C" and mastro 0. The
                    ' chosen value is written back only when it is non-empty and differs from the
                    ' one being edited.
                    SetFastZoom(strVal, clddp)

                    NTSZOOM.strIn = NTSCStr(grvRegola.EditingValue)
                    clddp.bVisGriglia = True
                    clddp.bTipoProposto = True

                    clddp.nMastro = 0
                    clddp.strTipo = "C"
                    NTSZOOM.ZoomStrIn("ZOOMANAGRA", DittaCorrente, clddp)

                    If NTSZOOM.strIn <> NTSCStr(grvRegola.EditingValue) And NTSZOOM.strIn <> "" Then
                        grvRegola.SetFocusedValue(NTSZOOM.strIn)
                    End If
                    grvRegola.Focus()
                ElseIf grvRegola.FocusedColumn.Name.ToLower = "xx_tipoopz" Then
                    strsqlTabella = "SELECT LANBERIA_FE_Map_Xml_TipiOperazioni.to_idtipoopz as codiceNts
	                                ,LANBERIA_FE_Map_Xml_TipiOperazioni.to_descrizione as descrizioneNts
                                FROM LANBERIA_FE_Map_Xml_TipiOperazioni
                                INNER JOIN LANBERIA_FE_Map_Xml_SezioniTipiOperazioni 
                                    ON LANBERIA_FE_Map_Xml_TipiOperazioni.to_idtipoopz = LANBERIA_FE_Map_Xml_SezioniTipiOperazioni.so_idtipoopz"

                    ' Limits the operation types to those linked to the rule's XML section.
                    ' Example: section 5 gives "WHERE ...so_idsezxml = 5".
                    Dim idSezione As Integer = NTSCInt(grvRegola.GetRowCellValue(grvRegola.FocusedRowHandle, rg_idsezxml))
                    If idSezione = 0 Then
                        strsqlWhere = " WHERE LANBERIA_FE_Map_Xml_SezioniTipiOperazioni.so_idsezxml = 0"
                    Else
                        strsqlWhere = " WHERE LANBERIA_FE_Map_Xml_SezioniTipiOperazioni.so_idsezxml = " & idSezione
                    End If

                    frmZoom.Init(oMenu, "ZOOMTABSEZXML", clddp, strsqlTabella, strsqlWhere, "Codice campo", "Descrizione campo", "to_descrizione", "Zoom campi", DittaCorrente)
                    frmZoom.ShowDialog()

                    If clddp.strOut <> "" Then
                        ' The zoom returns "code|description": the code goes into rg_idtipoopz and
                        ' the description into the focused xx_tipoopz cell. A result with fewer
                        ' than two parts is ignored.
                        stmp = Split(clddp.strOut, "|")
                        If stmp.Length > 1 Then
                            grvRegola.SetRowCellValue(grvRegola.FocusedRowHandle, rg_idtipoopz, stmp(0))
                            grvRegola.SetFocusedValue(stmp(1))
                        End If
                    End If
                Else
                    NTSCallStandardZoom()
                End If
            End If

            'DETTAGLI
            If grvParametri.Focused Then
                If grvParametri.FocusedColumn.Name.ToLower = "dr_campo" Then
                    ' Lists the column names of one database table from INFORMATION_SCHEMA, with
                    ' the name used as both code and description.
                    strsqlTabella = "SELECT COLUMN_NAME as codiceNts, COLUMN_NAME as descrizioneNts FROM INFORMATION_SCHEMA.COLUMNS"

                    ' The table name is the text the combo displays for dr_idtabellabus, quoted
                    ' through CStrSQL before being added to the filter.
                    Dim strNomeTabella As String = NTSCStr(grvParametri.GetRowCellDisplayText(grvParametri.FocusedRowHandle, dr_idtabellabus))
                    If strNomeTabella.Trim = "" Then
                        strsqlWhere = " WHERE LOWER(TABLE_NAME) = " & CStrSQL("")
                    Else
                        strsqlWhere = " WHERE LOWER(TABLE_NAME) = " & CStrSQL(strNomeTabella)
                    End If

                    frmZoom.Init(oMenu, "ZOOMTABCAMPI", clddp, strsqlTabella, strsqlWhere, "Codice campo", "Descrizione campo", "COLUMN_NAME", "Zoom campi", DittaCorrente)
                    frmZoom.ShowDialog()

                    If clddp.strOut <> "" Then
                        stmp = Split(clddp.strOut, "|")
                        If stmp.Length > 1 Then
                            ' Only the first part of the "code|description" result is written,
                            ' because code and description are the same column name here.
                            grvParametri.SetFocusedValue(stmp(0))
                        End If
                    End If
                Else
                    NTSCallStandardZoom()
                End If
            End If
        Catch EX As System.Exception
            GestErr(EX, Me)
        Finally
            If frmZoom IsNot Nothing Then frmZoom.Dispose()
        End Try
    End Sub
#End Region

#Region " Duplica "
    ''' <summary>
    ''' Works only from the rule grid and only on rows already stored; Added rows have no id for the
    ''' entity to copy. The entity copies the rule by id. The grid then reloads and focus moves to
    ''' the last row.
    ''' </summary>
    Public Overridable Sub Duplica()
        Try
            If Not grvRegola.Focused Then
                Exit Sub
            End If

            Dim rispDuplica As DialogResult
            Dim drSel As DataRow

            drSel = grvRegola.GetDataRow(grvRegola.FocusedRowHandle)

            If drSel Is Nothing Then
                Exit Sub
            End If

            If (drSel.RowState And DataRowState.Added) = DataRowState.Added Then
                Exit Sub
            End If

            rispDuplica = oApp.MsgBoxInfoYesNo_DefYes(String.Format("L'operazione duplica solo la regola {0} selezionata. Continuare?", NTSCInt(drSel("rg_idregola"))))
            Select Case rispDuplica
                Case System.Windows.Forms.DialogResult.Yes
                    oCleMapx.DuplicaRegola(NTSCInt(drSel("rg_idregola")))

                    LoadGrid()
                    grvRegola.NTSMoveLastRow()
                Case System.Windows.Forms.DialogResult.No
                    Exit Sub
                Case Else
                    Exit Sub
            End Select

        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub
#End Region

#Region " Elimina "
    ''' <summary>
    ''' A prompt appears only when the focused row belongs to a stored rule (non-zero id). Otherwise
    ''' rispCancella keeps its default value, falls into Case Else and nothing is deleted. After
    ''' deletion, SalvaRegola persists the change directly, without Salva's confirmation.
    ''' </summary>
    Public Overridable Sub Elimina()
        Try
            ValidaLastControl()

            Dim rispCancella As DialogResult

            If grvRegola.Focused Then
                If Not grvRegola.NTSGetCurrentDataRow() Is Nothing AndAlso NTSCInt(grvRegola.NTSGetCurrentDataRow()("rg_idregola")) <> 0 Then
                    rispCancella = oApp.MsgBoxInfoYesNo_DefYes(String.Format("Confermi la cancellazione della regola {0} e di tutti i parametri collegati?", NTSCInt(grvRegola.NTSGetCurrentDataRow()("rg_idregola"))))
                End If
            ElseIf grvParametri.Focused Then
                If Not grvParametri.NTSGetCurrentDataRow() Is Nothing AndAlso NTSCInt(grvParametri.NTSGetCurrentDataRow()("dr_idregola")) <> 0 Then
                    rispCancella = oApp.MsgBoxInfoYesNo_DefYes("Confermi la cancellazione del parametro?")
                End If
            End If

            Select Case rispCancella
                Case System.Windows.Forms.DialogResult.Yes

                    If grvRegola.Focused Then
                        grvRegola.NTSDeleteRigaCorrente(dcRegole)
                    ElseIf grvParametri.Focused Then
                        grvParametri.NTSDeleteRigaCorrente(dcRegoleDett)
                    End If

                    SalvaRegola()

                Case System.Windows.Forms.DialogResult.No
                    Exit Sub
                Case Else
                    Exit Sub
            End Select
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Applies the same enable rules as the value type change handler. An empty type leaves the
    ''' type editable, enables the value and disables table and field.
    ''' </summary>
    Public Overridable Sub ImpostaColonnaRiga()
        Try
            Dim strVal As String = ""
            strVal = NTSCStr(grvParametri.GetFocusedRowCellValue(dr_tipovalore))

            If NTSCStr(strVal).Trim <> "" Then
                If NTSCStr(strVal).Trim = "F" Then
                    dr_idtabellabus.Enabled = False
                    dr_campo.Enabled = False
                    dr_valore.Enabled = True
                ElseIf NTSCStr(strVal).Trim = "C" Then
                    dr_idtabellabus.Enabled = True
                    dr_campo.Enabled = True
                    dr_valore.Enabled = False
                End If
            Else
                dr_tipovalore.Enabled = True
                dr_idtabellabus.Enabled = False
                dr_campo.Enabled = False
                dr_valore.Enabled = True
            End If

        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a new DataSet through the entity and rebinds both BindingSources and grids to its
    ''' tables. The detail table name must be set before ApriRegole. If loading fails, the form
    ''' closes.
    ''' </summary>
    Public Overridable Sub LoadGrid()
        Try
            dsRegole = New DataSet
            oCleMapx.NomeTabellaRighe = strNomeTabellaRighe
            If Not oCleMapx.ApriRegole(dsRegole) Then
                Close()
                Exit Sub
            End If

            dcRegole.DataSource = dsRegole.Tables(strNomeTabellaPrincipale)
            dcRegoleDett.DataSource = dsRegole.Tables(strNomeTabellaRighe)

            grRegola.DataSource = dcRegole
            grParametri.DataSource = dcRegoleDett
        Catch EX As System.Exception
            GestErr(EX, Me)
        End Try
    End Sub

End Class

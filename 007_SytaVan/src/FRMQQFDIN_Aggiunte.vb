Imports SytaVan.CLN__STD

' What FRMQQFDIN calls and no file of 007 holds: the form's Init and Load (as the other plug-ins' forms,
' 024 FRMQQFEIM_Init.vb), the received invoice XML helpers that stand in 024 FRMQQFEIM_FatturaElettronica.vb / FRMQQFEIM_OrdiniXml.vb
' adapted to 007's controls (delivery notes instead of orders), and the handlers the owner names.
Partial Public Class FRMQQFDIN
    Inherits FRM__CHIL

    ''' <summary>
    ''' Prepares the form before it is shown and returns True only if every step succeeds. It stores
    ''' the menu, application and call parameters, picks the company, builds the controls, creates
    ''' and initialises the entity, and hooks the model-series event. Load relies on oCleFdin and
    ''' bBusFileOk, so it must run after this. A failed entity step returns False, and an exception
    ''' goes to GestErr and also leaves False.
    ''' </summary>
    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "",
               Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Dim sLastErr As String
        Dim oCleTmp As System.Object

        Init = False

        Try

            oMenu = Menu
            oApp = oMenu.App
            oCallParams = Param

            ' An empty Ditta falls back to the application's current company.
            If Not Ditta = "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            GctlTipoDoc = ""

            InitializeComponent()

            ' This runs after InitializeComponent, so the designed size becomes the smallest size
            ' the user can shrink the window to.
            Me.MinimumSize = Me.Size

            ' The entity is the host's deferred invoice entity (BEVEFDIN).
            sLastErr = ""
            oCleTmp = Nothing
            ' If the entity cannot be created, the error text is shown and Exit Function leaves
            ' Init False, so the handler and later steps never run.
            If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQFDIN", "BEVEFDIN",
                                   oCleTmp, sLastErr, False, "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128049428564715938, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sLastErr & "|"))
                Exit Function
            End If

            oCleFdin = oCleTmp
            ' The entity's RemoteEvent is routed to GestisciEventiEntity before the entity's own
            ' Init runs, so events raised during that call are already handled.
            AddHandler _oCleFdin.RemoteEvent, AddressOf GestisciEventiEntity
            If Not _oCleFdin.Init(oApp, NTSScript, oMenu.oCleComm, "", False, "", "") Then Return False

            ' As 024: without call parameters the received invoice handling follows the e-invoicing module.
            If oCallParams Is Nothing Then
                ' Without call parameters the business-file checks in Load depend on this module
                ' flag. With any parameters they always run.
                bBusFileOk = oCleFdin.ocleBusf.IsModuloFatturazioneElettronicaAbilitato
            Else
                bBusFileOk = True
            End If

            ' The host's document-model control, when one is set, tells the series of its model.
            If ceModd IsNot Nothing Then
                ' The event is found by name through reflection. If the control's type has no such
                ' event, nothing is attached. If the form has no matching method, CreateDelegate
                ' throws, the catch reports it and Init stays False.
                Dim evt As Reflection.EventInfo = ceModd.GetType.GetEvent("NTSModelloSerieChanged")
                If evt IsNot Nothing Then evt.AddEventHandler(ceModd, [Delegate].CreateDelegate(evt.EventHandlerType, Me, "ceModd_NTSModelloSerieChanged"))
            End If

            Init = True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    ''' <summary>
    ''' The business-file checks run only when bBusFileOk is set. If the business file is not up to
    ''' date, the method returns before InitControls and CaricaCombo. If the components fail
    ''' VerificaComponentiBf, the form closes.
    ''' </summary>
    Public Overridable Sub FRMQQFDIN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            Me.Cursor = Cursors.WaitCursor

            If bBusFileOk Then
                If Not oCleFdin.ocleBusf.IsBusinessFileAggiornato() Then Exit Sub

                If Not VerificaComponentiBf() Then
                    Me.Close()
                    Exit Sub
                End If
            End If

            InitControls()
            CaricaCombo()

            ' Apri fills dsFdi2 for the company. If it fails, the form closes before any binding,
            ' because the bound tables would not exist.
            If Not oCleFdin.Apri(DittaCorrente, dsFdi2) Then
                Me.Close()
                Exit Sub
            End If

            dcTesta.DataSource = dsFdi2.Tables("TESTMAG")
            dcTestac.DataSource = dsFdi2.Tables("TESTMAGC")

            BindingSource()

            ' The control type is cleared first, so the rules and default values below are applied
            ' for the empty type.
            GctlTipoDoc = ""
            GctlSetRoules()
            GctlApplicaDefaultValue(False)

            SetStatoBus(0)

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Sub tlbApriVisBF_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriVisBF.ItemClick
        Try
            ' Both the invoice name and the SDI id must be non-blank. Otherwise the click does
            ' nothing.
            If XML_nomeFattura.Trim = "" Or XML_idSdi.Trim = "" Then Exit Sub
            Cursor = Cursors.WaitCursor
            ViewFatturaElettronica(True)
        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether a chosen received invoice may be accepted. It returns False on blank keys,
    ''' or when a document is loaded and the invoice's account differs from the form's. For example,
    ''' form 1001 against invoice 1002 shows a message and returns False. It also returns False when
    ''' the delivery-note count fails, with the entity's text in strErrore, or when the user refuses
    ''' an invoice that has no delivery notes.
    ''' </summary>
    Public Overridable Function ChekSelectedFatt(ByVal XMLFattName As String, ByVal XMLFattIdSdi As String,
                                                 ByVal intContoForm As Integer, ByVal intContoXml As Integer,
                                                 ByRef strErrore As String) As Boolean
        Dim intNumDdt As Integer = 0
        strErrore = ""
        Try
            If XMLFattName = "" OrElse XMLFattIdSdi = "" Then Return False

            'Controllo conto
            If bDocLoad_Bus AndAlso intContoForm <> intContoXml Then
                oApp.MsgBoxInfo(oApp.Tr(Me, 0, "E' possibile selezionare solo Fatture con conto associato = " + intContoForm.ToString + " - " + lbDesForn.Text))
                Return False
            End If

            If Not oCleFdin.GetXmlIfo_DDT_NumDDTFatt(XMLFattName, XMLFattIdSdi, intNumDdt, strErrore) Then Return False

            If intNumDdt = 0 Then
                ' An invoice with zero referenced delivery notes needs explicit confirmation, and
                ' the dialog defaults to No.
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 0, "La fattura elettronica [" + XMLFattName + "] non ha riferimenti a DDT." + vbCrLf +
                                                         "Confermi la selezione ?")) = DialogResult.No Then Return False
            End If
            Return True
        Catch ex As Exception
            strErrore = ex.Message
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Loads a received invoice into the XML section. It first resets that section, then has the
    ''' entity read the invoice, then fills the VAT breakdown, the due dates and the delivery-note
    ''' list, in that order. The first failure returns False with strErrore set, and the section
    ''' stays in state 0.
    ''' </summary>
    Public Overridable Function LoadFattElettrPass(ByVal XMLFattName As String, ByVal XMLFattIdSdi As String, ByRef strErrore As String) As Boolean
        Dim strChiaveXml As String = ""
        strErrore = ""
        Try
            If XMLFattName = "" OrElse XMLFattIdSdi = "" Then Return False

            'Azzera eventuali dati letti
            SetStatoXML(0)
            SetStatoMix(False)

            ' XML_IdDg is reset and passed ByRef, and the entity writes the invoice's id into it.
            ' XmlReset_DDT later uses this id to load delivery-note rows.
            XML_IdDg = 0
            If Not oCleFdin.LoadXmlInfo_Fatt(XMLFattName, XMLFattIdSdi, XML_IdDg, strChiaveXml, strErrore) Then Return False
            If Not CaricaXmlCastIvaFatt(oCleFdin.dttXml_CastIvaFatt, strErrore) Then Return False
            If Not CaricaXmlScaden(oCleFdin.dttXml_Scaden, strErrore) Then Return False
            If Not CaricaXmlDDT_T(oCleFdin.dttXml_DDT_T, strErrore) Then Return False

            ' The name, the SDI id and the key go to the entity only after every load has
            ' succeeded, so a failed load leaves them unchanged.
            oCleFdin.NomeFattElettrPassiva_qq = XMLFattName
            oCleFdin.IdSdiFattElettrPassiva_qq = XMLFattIdSdi
            oCleFdin.strNumdocex = strChiaveXml

            'Attiva sezione Xml
            SetStatoXML(1)
            SetStatoMix(False)
            Return True
        Catch ex As Exception
            strErrore = ex.Message
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Clears everything shown from an invoice: the selector goes back to its first entry, the
    ''' preview becomes blank, and the six entity tables are emptied, skipping any that are Nothing.
    ''' Because the delivery-note list is emptied first, the closing XmlReset_DDT only clears the
    ''' rows and totals.
    ''' </summary>
    Public Overridable Sub AzzeroValoriXml()
        Try
            cmbXmlAnteSel.SelectedIndex = 0
            wbXmlAnte.Navigate("about:blank")

            edXmlDocRic_NomeXml.Text = ""
            edXmlDocRic_TipoDoc.Text = ""
            edXmlDocRic_DesForn.Text = ""

            For Each dtt As DataTable In {oCleFdin.dttXml_DDT_T, oCleFdin.dttXml_CastIvaFatt, oCleFdin.dttXml_Scaden, oCleFdin.dttXml_DatiConsolle,
                                          oCleFdin.dttXml_DatiDoc, oCleFdin.dttXml_TotIvaFatt}
                If dtt IsNot Nothing Then dtt.Rows.Clear()
            Next

            ' Stamp duty shows 0 rather than blank, and the numeric document total is zeroed with
            ' it.
            edXmlFattBollo.Text = "0"
            edXmlBottom_TotImpo.Text = ""
            edXmlBottom_TotIva.Text = ""
            edXmlBottom_TotDoc.Text = ""
            dXmlTotFat_TotDoc = 0

            XmlReset_DDT()
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Shows the first row of each invoice table. An empty table leaves its fields as they were, so
    ''' any earlier values stay unless AzzeroValoriXml ran before. The file name appears in
    ''' brackets, so X shows as [X].
    ''' </summary>
    Public Overridable Sub AggiornoValoriXml()
        Try
            edXmlDocRic_NomeXml.Text = "[" + XML_nomeFattura + "]"

            If oCleFdin.dttXml_DatiConsolle.Rows.Count > 0 Then
                edXmlDocRic_TipoDoc.Text = oCleFdin.dttXml_DatiConsolle.Rows(0)("XmlFattTipoDoc").ToString()
                edXmlDocRic_DesForn.Text = oCleFdin.dttXml_DatiConsolle.Rows(0)("ie_ragSoc").ToString()
            End If
            If oCleFdin.dttXml_DatiDoc.Rows.Count > 0 Then
                edXmlFattBollo.Text = oCleFdin.dttXml_DatiDoc.Rows(0)("ImportoBollo").ToString()
                edXmlBottom_TotDoc.Text = oCleFdin.dttXml_DatiDoc.Rows(0)("ImportoTotaleDocumento").ToString()
                ' The total is also kept as a decimal, alongside the text shown in the field.
                dXmlTotFat_TotDoc = NTSCDec(oCleFdin.dttXml_DatiDoc.Rows(0)("ImportoTotaleDocumento"))
            End If
            If oCleFdin.dttXml_TotIvaFatt.Rows.Count > 0 Then
                edXmlBottom_TotImpo.Text = oCleFdin.dttXml_TotIvaFatt.Rows(0)("XmlFattTotIvaImponibile").ToString()
                edXmlBottom_TotIva.Text = oCleFdin.dttXml_TotIvaFatt.Rows(0)("XmlFattTotIvaImposta").ToString()
            End If
        Catch ex As Exception
            GestErr(ex, Me)
        End Try
    End Sub

    ''' <summary>
    ''' Empties the rows and totals of the XML delivery note and loads those of the one focused in the list.
    ''' </summary>
    Public Overridable Function XmlReset_DDT() As Boolean
        Dim strErrore As String = ""
        Try
            If oCleFdin.dttXml_DDT_R IsNot Nothing Then oCleFdin.dttXml_DDT_R.Rows.Clear()
            If oCleFdin.dttXml_DDT_Totali IsNot Nothing Then oCleFdin.dttXml_DDT_Totali.Rows.Clear()
            grvXmlDDT_Righe.RefreshData()

            ' Rows are reloaded only when a list row is focused and the header table has rows. The
            ' key is the invoice name, the SDI id, XML_IdDg and the focused row's XmlDdtId. The
            ' method returns True even when nothing was reloaded.
            If grvXmlDDT_Elenco.NTSGetCurrentDataRow IsNot Nothing AndAlso oCleFdin.dttXml_DDT_T IsNot Nothing AndAlso oCleFdin.dttXml_DDT_T.Rows.Count > 0 Then
                oCleFdin.LoadXmlInfo_DDTRighe(XML_nomeFattura, XML_idSdi, XML_IdDg, NTSCInt(grvXmlDDT_Elenco.NTSGetCurrentDataRow.Item("XmlDdtId")), strErrore)
                CaricaXmlDDT_R(oCleFdin.dttXml_DDT_R)
                CaricaXmlDDT_Totali(oCleFdin.dttXml_DDT_Totali)
            End If
            Return True
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        Return False
    End Function

End Class

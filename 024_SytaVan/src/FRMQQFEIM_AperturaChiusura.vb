' Handles how the form opens and closes and how its layout is remembered. On first activation it
' restores panel sizes and the tlbBottom state from the BSQQFEIM/RECENT settings, hides several
' toolbar buttons and reads oCallParams; with a BNQQFAEP "APRI" request it checks and loads the
' invoice it is given, or closes the form. FormClosing writes the same setting keys back, so the
' two handlers must keep their key names in step. FormClosed calls ChiusuraForm on the business
' object, and autocompletion switches to the ANAGRA_FOR table while the supplier field has focus.
Imports DevExpress.XtraEditors
Imports SytaVan.CLN__STD

Partial Public Class FRMQQFEIM
    Inherits SytaVan.FRM__CHIL

    Public WithEvents fmDocumento As NTSGroupBox
    Public WithEvents NtsBarManager1 As NTSBarManager
    Public WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Public WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Public WithEvents tlbMain As NTSBar
    Public WithEvents tlbNuovo As NTSBarButtonItem
    Public WithEvents tlbSalva As NTSBarButtonItem
    Public WithEvents tlbRipristina As NTSBarButtonItem
    Public WithEvents tlbZoom As NTSBarButtonItem
    Public WithEvents tlbGuida As NTSBarButtonItem
    Public WithEvents tlbEsci As NTSBarButtonItem
    Public WithEvents tlbOggettiAssociati As NTSBarButtonItem
    Public WithEvents edSerieDoc As NTSTextBoxStr
    Public WithEvents edNumero As NTSTextBoxNum
    Public WithEvents lbNumeroDoc As NTSLabel
    Public WithEvents lbDataDocumento As NTSLabel
    Public WithEvents edDatDoc As NTSTextBoxData
    Public WithEvents lbDatReg As NTSLabel
    Public WithEvents edDatreg As NTSTextBoxData
    Public WithEvents lbDatCompIva As NTSLabel
    Public WithEvents edDatCompIva As NTSTextBoxData
    Public WithEvents edForn As NTSTextBoxNum
    Public WithEvents lbForn As NTSLabel
    Public WithEvents lbDesForn As NTSLabel
    Public WithEvents edEscomp As NTSTextBoxNum
    Public WithEvents lbEscomp As NTSLabel
    Public WithEvents tlbBottom As NTSBarButtonItem
    Public WithEvents tm_codvalu As NTSGridColumn
    Public WithEvents lbTm_Prot As NTSLabel
    Public WithEvents edTm_nregiva As NTSTextBoxNum
    Public WithEvents edTm_alfpro As NTSTextBoxStr
    Public WithEvents lbTm_nregiva As NTSLabel
    Public WithEvents edTm_numprot As NTSTextBoxNum
    Public WithEvents tlbStrumenti As NTSBarSubItem
    Public WithEvents pnMain As NTSPanel
    Public WithEvents pnBUS As NTSPanel
    Public WithEvents pnDocumento As NTSPanel
    Public WithEvents lbTm_alfpro As NTSLabel

    '-------------------------------------------------------------

    Public WithEvents tlbInfo As NTSBarButtonItem
    Public WithEvents tlbXmlDelFattElettrPass As NTSBarButtonItem

    '-------------------------------------------------------------
    Public Overridable Sub FRMQQFEIM_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        ' These locals are filled from the semicolon-separated oCallParams.strParam. strErrore
        ' collects the message from the check and load calls.
        Dim strCodRicerca As String = ""
        Dim strNomeFat As String = ""
        Dim strIdSDI As String = ""
        Dim lNumIntFor As Integer = 0
        Dim strErrore As String = ""

        Try

            ' The Finally block restores the cursor, including after Exit Try or an exception.
            Me.Cursor = Cursors.WaitCursor

            'setting invisibilità delle area dettaglio del body
            tlbBottom.Down = Me.oMenu.GetSettingBus("BSQQFEIM", "RECENT", ".", tlbBottom.Name, ".", ".", "0")
            ' Each size default is half of a container, so a pnMain 1000 pixels wide gives pnBUS a
            ' width of 500 until a saved value exists. FormClosing saves these keys.
            pnBUS.Width = NTSCInt((Me.oMenu.GetSettingBus("BSQQFEIM", "RECENT", ".", pnBUS.Name & "_Width", ".", ".", CStr(CInt((pnMain.Width / 2))))))
            pnXmlDDT_Singolo.Height = NTSCInt((Me.oMenu.GetSettingBus("BSQQFEIM", "RECENT", ".", pnXmlDDT_Singolo.Name & "_Height", ".", ".", CStr(CInt((pnXML.Height / 2))))))
            pnGridCorpoOrd.Height = NTSCInt((Me.oMenu.GetSettingBus("BSQQFEIM", "RECENT", ".", pnGridCorpoOrd.Name & "_Height", ".", ".", CStr(CInt((pnBUS.Height / 2))))))

            ' These buttons always start hidden, whatever the call parameters.
            tlbApriVisBF.Visible = False

            tlbXmlExecJoin.Visible = False
            tlbXmlDelFattElettrPass.Visible = False
            tlbXmlZoomFattElettrPass.Visible = False
            tlbXmlViewFattElettrPass.Visible = False

            ' gbBusBottom is shown through GctlSetVisible only when bBusFileOk is set.
            If bBusFileOk Then
                GctlSetVisible(gbBusBottom)
            Else
                gbBusBottom.Visible = False
            End If

            ' This flag is cleared before the parameters are read. It stays True only when both
            ' ChekSelectedFatt and LoadFattElettrPass succeed.
            bCalledFromConsFE = False

            edForn.Focus()

            ' Without call parameters the form starts with SetStatoXML(0) and SetStatoMix(False).
            ' With parameters but a blank strParam, Exit Try skips both and goes straight to
            ' Finally.
            If oCallParams IsNot Nothing Then
                If NTSCStr(oCallParams.strParam).Trim = "" Then Exit Try

                Dim obj As String()
                ' At least four fields are expected. For example, "APRI;name;id;123" gives
                ' strCodRicerca "APRI" and lNumIntFor 123. With fewer fields the indexing throws,
                ' and the Catch passes the error to GestErr.
                obj = Split(oCallParams.strParam, ";")

                strCodRicerca = obj(0).Trim
                strNomeFat = obj(1).Trim
                strIdSDI = obj(2).Trim
                lNumIntFor = NTSCInt(obj(3))

                ' Only this caller and command trigger a load. For any other pair the fields are
                ' parsed and nothing more happens.
                If oCallParams.strPar1 = "BNQQFAEP" And strCodRicerca = "APRI" Then
                    ' lNumIntFor is passed in both numeric positions.
                    If ChekSelectedFatt(strNomeFat, strIdSDI, lNumIntFor, lNumIntFor, strErrore) = True Then
                        Me.XML_nomeFattura = strNomeFat
                        Me.XML_idSdi = strIdSDI
                        Me.bCalledFromConsFE = True

                        ' On success the supplier number goes into edForn and focus moves on to
                        ' edSerieDoc.
                        If LoadFattElettrPass(strNomeFat, strIdSDI, strErrore) Then
                            edForn.Text = lNumIntFor.ToString
                            edSerieDoc.Focus()
                        Else
                            Me.bCalledFromConsFE = False
                        End If

                    Else
                        Me.bCalledFromConsFE = False
                    End If

                    ' If either the check or the load fails, any message is shown and the form
                    ' closes.
                    If Me.bCalledFromConsFE = False Then
                        If strErrore <> "" Then
                            Me.oApp.MsgBoxInfo(strErrore)
                        End If
                        Me.Close()
                    End If


                End If

            Else
                SetStatoXML(0)
                SetStatoMix(False)
            End If


        Catch excErr As Exception
            GestErr(excErr, Me)
        Finally
            Me.Cursor = Cursors.Default


            ' This reset runs on every path, success, failure or exception, so strDatreg, lNumreg
            ' and bPar1 never carry over on oCallParams.
            If Me.oCallParams IsNot Nothing Then
                ' strDatreg is set to the string form of NTSCDate("0").
                Me.oCallParams.strDatreg = NTSCStr(NTSCDate("0"))
                Me.oCallParams.lNumreg = NTSCInt(0)
                Me.oCallParams.bPar1 = False
            End If

        End Try
    End Sub


    '-------------------------------------------------------------
    Public Overridable Sub FRMQQFEIM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' tlbBottom.Down is stored as "-1" or "0". ActivatedFirst reads it back with a default
            ' of "0".
            Me.oMenu.SaveSettingBus("BSQQFEIM", "RECENT", ".", tlbBottom.Name, IIf(tlbBottom.Down, "-1", "0").ToString, ".", True, True, False)
            Me.oMenu.SaveSettingBus("BSQQFEIM", "RECENT", ".", pnBUS.Name & "_Width", pnBUS.Width.ToString, ".", True, True, False)
            Me.oMenu.SaveSettingBus("BSQQFEIM", "RECENT", ".", pnXmlDDT_Singolo.Name & "_Height", pnXmlDDT_Singolo.Height.ToString, ".", True, True, False)
            Me.oMenu.SaveSettingBus("BSQQFEIM", "RECENT", ".", pnGridCorpoOrd.Name & "_Height", pnGridCorpoOrd.Height.ToString, ".", True, True, False)

        Catch exc As Exception
            GestErr(exc, Me)
        End Try
    End Sub


    '-------------------------------------------------------------
    Public Overridable Sub FRMQQFEIM_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            ' Any exception here is ignored without a message, so closing the form never raises an
            ' error from this call.
            Me.oCleFEIM.ocleBusF.ChiusuraForm()
        Catch exc As Exception

        End Try
    End Sub


    '-------------------------------------------------------------
    Public Overrides Function NTSGetDataAutocompletamento(ByVal strTabName As String, ByVal strDescr As String, ByVal IsCrmUser As Boolean, ByRef dsOut As System.Data.DataSet) As Boolean
        Try

            ' The table name is overridden only while the supplier box holds focus. Otherwise the
            ' caller's strTabName is passed through unchanged.
            If edForn.ContainsFocus Then
                strTabName = "ANAGRA_FOR"
            End If

            Return MyBase.NTSGetDataAutocompletamento(strTabName, strDescr, IsCrmUser, dsOut)
        Catch exc As Exception
            ' After GestErr the function ends without a Return, so it yields the Boolean default,
            ' False.
            GestErr(exc, Me)
        End Try
    End Function


End Class

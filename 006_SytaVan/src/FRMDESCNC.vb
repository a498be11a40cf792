' Lets the user edit the hh_descrizione_nc column of one data row supplied by the caller, then
' saves it through the entity object. Init stores the menu, application and parameters, and
' InitEntity must supply the entity before Load, which sets up the toolbar and business file.
' First activation reads the row from ctlPar5 and decides whether it is editable. Closing saves
' when editing is allowed, then hands the description back in strPar1.
Option Strict Off

Imports SytaVan.CLN__STD
Imports SytaVan.CLN_SQL
Imports vb = Microsoft.VisualBasic

Public Class FRMDESCNC
    Inherits FRM__CHIL

    Public oCleCofe As CLEQQCOFE
    Public oCallParams As CLE__CLDP

    Public drRigaConsolle As DataRow

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        ' Imposto il menu
        oMenu = Menu
        ' Imposto l'applicazione
        oApp = oMenu.App
        ' The same parameter object is read on first activation (ctlPar5) and written on close
        ' (strPar1), so it is both the form's input and its output.
        oCallParams = Param
        ' Se la ditta e' passata in input la uso, altrimenti uso quella del menu
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        ' Reset delle variabili
        GctlTipoDoc = ""
        ' Inizializzo il form
        Me.InitializeComponent()
        ' Set after InitializeComponent, so the designed size becomes the smallest size the window
        ' can take.
        Me.MinimumSize = Me.Size
        ' Esco
        Return True
    End Function

    Public Overridable Sub InitEntity(ByRef oCleCofe As CLEQQCOFE)
        Me.oCleCofe = oCleCofe
        ' FormClosed removes this handler; without that the entity would keep calling into a
        ' closed form.
        AddHandler oCleCofe.RemoteEvent, AddressOf GestisciEventiEntity
    End Sub

    Public Overridable Sub InitControls()
        InitControlsBeginEndInit(Me, False)

        Try
            Try
                ' The inner block swallows any icon load failure, which leaves that glyph and the
                ' ones after it unset but still lets the tooltips be set up.
                tlbNuovo.Glyph = Image.FromFile(oApp.ChildImageDir + "\new.png")
                tlbSalva.Glyph = Image.FromFile(oApp.ChildImageDir + "\save.png")
                tlbCancella.Glyph = Image.FromFile(oApp.ChildImageDir + "\delete.png")
                tlbRipristina.Glyph = Image.FromFile(oApp.ChildImageDir + "\restore.png")
                tlbZoom.Glyph = Image.FromFile(oApp.ChildImageDir + "\zoom.png")
                tlbGuida.Glyph = Image.FromFile(oApp.ChildImageDir + "\help.png")
                tlbEsci.Glyph = Image.FromFile(oApp.ChildImageDir + "\exit.png")
            Catch ex As Exception

            End Try

            ' Gestisco il tooltip
            tlbMain.NTSSetToolTip()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
        InitControlsBeginEndInit(Me, True)
    End Sub

    Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
        Try
            Select Case e.TipoEvento
                ' This event shows the file named in Message; every other event type falls through
                ' to the base form.
                Case "hhntsp_apri_file_sbc"
                    IS_ShowFileOnSbc(e.Message)
                Case Else
                    MyBase.GestisciEventiEntity(sender, e)
            End Select
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMDESCNC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            InitControls()
            GctlSetRoules()
            ' Needs InitEntity to have run first. With no business object the form stays open
            ' uninitialised, while a failed Init_BusinessFile closes it.
            If oCleCofe.ObjBusf Is Nothing Then Exit Sub
            If Not oCleCofe.Init_BusinessFile() Then Me.Close()

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMQQFEPA_ActivatedFirst(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ActivatedFirst
        Try
            tlbCancella.Visible = False
            tlbNuovo.Visible = False
            tlbZoom.Visible = False
            tlbRipristina.Visible = False

            If oCallParams IsNot Nothing AndAlso oCallParams.ctlPar5 IsNot Nothing Then
                drRigaConsolle = oCallParams.ctlPar5

                edTb_descrizione.Text = drRigaConsolle("hh_descrizione_nc").ToString
                ' Any state other than IMP makes the form read-only, and disabling tlbSalva also
                ' stops FormClosing from saving.
                If NTSCStr(drRigaConsolle("xx_stato")) <> "IMP" Then
                    oApp.MsgBoxErr("Lo stato del documento non consente la modifica dati")
                    edTb_descrizione.Enabled = False
                    tlbSalva.Enabled = False
                End If
            Else
                ' Without parameters drRigaConsolle stays Nothing, so closing neither saves nor
                ' returns a description.
                oApp.MsgBoxErr("Parametri non passati.")
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub FRMDESCNC_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Every close path with an editable row saves first, including Esci and the window's
        ' close box, so a failed save keeps the window open.
        If tlbSalva.Enabled AndAlso drRigaConsolle IsNot Nothing AndAlso Not Salva() Then
            e.Cancel = True
        End If
    End Sub

    Public Overridable Sub FRMDESCNC_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        If oCleCofe IsNot Nothing Then RemoveHandler oCleCofe.RemoteEvent, AddressOf GestisciEventiEntity
        Try
            ' With no row the lookup throws and the exception is ignored, leaving strPar1 as the
            ' caller set it.
            oCallParams.strPar1 = drRigaConsolle("hh_descrizione_nc").ToString
        Catch ex As Exception

        End Try
    End Sub

    Public Overridable Sub tlbSalva_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbSalva.ItemClick
        Try
            Salva()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Public Overridable Sub tlbCancella_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCancella.ItemClick
    End Sub

    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
    End Sub

    Public Overridable Sub tlbZoom_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbZoom.ItemClick
    End Sub

    Public Overridable Sub tlbGuida_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        SendKeys.Send("{F1}")
    End Sub

    Public Overridable Sub tlbEsci_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Me.Close()
    End Sub

    Public Overridable Function Salva() As Boolean
        Try
            ' Runs before the text box is read, so the row gets the text only after the last
            ' control has been validated.
            ValidaLastControl()
            drRigaConsolle("hh_descrizione_nc") = edTb_descrizione.Text
            oCleCofe.SalvaDatiRigaBusiness(drRigaConsolle)
            Return (True)
        Catch ex As Exception
            ' After an error the function ends without Return, so it yields False and FormClosing
            ' keeps the window open.
            GestErr(ex, Me, "")
        End Try
    End Function
End Class

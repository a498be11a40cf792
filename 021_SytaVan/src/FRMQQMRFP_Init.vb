' Prepares the form: stores the menu, application and caller parameters, picks the Ditta to work
' on, builds the controls, then loads the BEQQMRFP entity, routes its remote events to
' GestisciEventiEntity and initializes it. Init returns False if creating or initializing the
' entity fails. The read-only properties return their backing fields unchanged.
Imports BNHHBUSF

Partial Public Class FRMQQMRFP
    Inherits SytaVan.FRM__CHIL

    Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        oMenu = Menu
        oApp = oMenu.App

        'memorizzo il comando che mi ha aperto il framework
        oCallParams = Param

        ' An empty Ditta argument falls back to the application's Ditta.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        GctlTipoDoc = ""

        Call InitializeComponent()

        ' The designed size becomes the minimum, so this must follow InitializeComponent.
        Me.MinimumSize = Me.Size


        Dim iRes As Boolean
        Dim strError As String = ""
        Dim args As Object = Nothing

        ' The entity is created by name; the instance comes back through args and any failure text
        ' through strError.
        If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQMRFP", "BEQQMRFP", args, strError, False, "", "") Then
            oApp.MsgBoxErr(oApp.Tr(Me, 128589409211093750, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & strError & "|"))
            Return False
        End If

        oCleMrfp = CType(args, CLEQQMRFP)
        ' The handler is attached before oCleMrfp.Init, so events raised during initialization
        ' reach the form.
        AddHandler oCleMrfp.RemoteEvent, New NTSEventHandler(AddressOf GestisciEventiEntity)
        iRes = oCleMrfp.Init(oApp, NTSScript, oMenu.oCleComm, oCleMrfp.strTabModelli, False, "", "")
        If Not iRes Then
            Return False
        End If

        Return True

    End Function

    Public ReadOnly Property Moduli() As Integer
        Get
            Return Moduli_P
        End Get
    End Property

    Public ReadOnly Property ModuliExt() As Integer
        Get
            Return ModuliExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliSup() As Integer
        Get
            Return ModuliSup_P
        End Get
    End Property

    Public ReadOnly Property ModuliSupExt() As Integer
        Get
            Return ModuliSupExt_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtn() As Integer
        Get
            Return ModuliPtn_P
        End Get
    End Property

    Public ReadOnly Property ModuliPtnExt() As Integer
        Get
            Return ModuliPtnExt_P
        End Get
    End Property


End Class

Imports SytaVan.CLN__STD


Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.ButtonEdit

Partial Public Class FRMQQCOFE
    Inherits FRM__CHIL

    Public oCallParams As CLE__CLDP
    Public oCleCofe As CLEQQCOFE
    Public dsCofe As DataSet

    Public Const TESTA As String = "LANBERIA_FE_TestMag" 'MEM (da tenere sempre aggiornata con i messaggi presenti nella routine "gestisciMessaggiXML" per sicurezza)
    Public Const C_massimoImportoFE_semplificate As Integer = 400 'La fatturazione semplificata è applicata solo alle cessioni di beni o alle prestazioni di servizi che comportano corrispettivi, per ogni operazione, di importo complessivo non superiore a 400 euro.

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnApriPrimaNota As SytaVan.NTSBarMenuItem

    ''' <summary>
    ''' Prepares the console before it is shown. It returns True only when the business entity was
    ''' created and its Init succeeded. On False the form is left half set up and should not be
    ''' displayed. An error message is shown for a failed creation and for a missing BusinessFile;
    ''' any other Init failure returns False silently.
    ''' </summary>
    Public Overloads Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        ' Menu must not be Nothing. oApp is read from it at once, and every later step depends on
        ' oApp.
        oMenu = Menu
        oApp = oMenu.App
        oCallParams = Param
        ' An empty Ditta means no explicit company was requested, so the application's current
        ' company is used. Any non-empty value overrides it for this form only.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If

        ' Cleared on every Init so that the filter-clearing routine starts with no document type
        ' remembered.
        GctlTipoDoc = "" ' usato per nascondere alcune nella funzione che cancella i filtri

        ' This call is required by the Windows Form Designer
        InitializeComponent()

        ' This runs after InitializeComponent, so the floor is the size set in the designer. Set
        ' any earlier, it would capture the default form size, and the user could shrink the
        ' window below the layout of the filter panel.
        Me.MinimumSize = Me.Size

        Dim bTrovato As Boolean, strMsgErr As String = "", oCleCofe_declared As Object = Nothing
        ' The entity is looked up by these two names under the application's server and network
        ' directories. On failure, strMsgErr carries the reason, and it is shown wrapped in pipe
        ' characters so that leading or trailing blanks in the message stay visible.
        bTrovato = CLN__STD.SOLNONEXIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQCOFE", "BEQQCOFE", oCleCofe_declared, strMsgErr, False, "", "")
        If Not bTrovato Then
            oApp.MsgBoxErr("ERRORE in fase di creazione Entity:" & vbNewLine & "|" & strMsgErr & "|")
            Return False
        End If
        ' The created object must really be a CLEQQCOFE. If it is not, CType throws
        ' InvalidCastException here instead of returning False.
        oCleCofe = CType(oCleCofe_declared, CLEQQCOFE)
        ' The handler is attached before oCleCofe.Init is called, so any RemoteEvent raised while
        ' the entity initialises already reaches GestisciEventiEntity. Moving this line after Init
        ' would lose those events.
        AddHandler oCleCofe.RemoteEvent, AddressOf Me.GestisciEventiEntity


        ' TESTA is the value handed to the entity here. A False result always aborts the console.
        ' The specific message appears only when the entity reports that the BusinessFile was not
        ' found.
        If oCleCofe.Init(oApp, oScript, oMenu.oCleComm, TESTA, False, "", "") = False Then
            If oCleCofe.bBusinessFileNonTrovato Then
                oApp.MsgBoxInfo("BusinessFile non trovato, non è possibile aprire la console")
            End If
            Return False
        End If

        ' The entity's BusinessFile object gets its reference back to this form only after Init
        ' has succeeded. On any failure path the form is never assigned.
        oCleCofe.ObjBusf.FormChiamante = Me

        Return True
    End Function


End Class

' Sets up the form's launch context, builds its controls and creates its business entity, then
' declares the grid columns, menu items and controls it uses. Init must run first. It stores the
' menu, application and call parameters and picks the company code. It then loads the entity by
' name, subscribes to its remote events and initialises it. Last, it hands the form to the
' entity's business file and initialises that.
Imports SytaVan.CLN__STD

Partial Public Class FRMQQFAEP
    Inherits FRM__CHIL

#Region " Dichiarazioni "

    ' parametri di chiamata

    ' Dichiarazione delle costanti

#End Region ' Dichiarazioni

#Region " Metodi Standard "

    ''' <summary>
    ''' Returns False if the entity cannot be created or its Init fails, and True otherwise. oMenu
    ''' must be assigned before oApp, which is read from it.
    ''' </summary>
    Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "", Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
        Dim BuonFine As Boolean

        ' Menu e Context mi servono nel caso la gestione lo richieda.
        oMenu = Menu
        oApp = oMenu.App

        ' Salvataggio dei parametri di lancio
        oCallParams = Param

        ' An empty Ditta argument falls back to the company held by oApp.
        If Ditta <> "" Then
            DittaCorrente = Ditta
        Else
            DittaCorrente = oApp.Ditta
        End If
        ' All'Init imposto il GetControllo del Tipo Documento
        ' come blank in modo da prendere tutti i documenti senza filtro.
        ' Se la Form apre un solo tipo di documento allora 
        ' in fase di Bind reimposto il tipo documento.
        GctlTipoDoc = ""

        Me.InitializeComponent()
        ' Runs after InitializeComponent, so the size set at design time becomes the smallest size
        ' the user can shrink the form to.
        Me.MinimumSize = Me.Size
        ' Creo e inizializzo il BusinessEntity
        Const NomeEntity As String = "BEQQFAEP"
        Const NomeDll As String = "BNQQFAEP"
        Dim sErrore As String = ""
        Dim oEnt As Object = Nothing
        ' The entity is loaded by its DLL and type names from the server and net directories. On
        ' failure, sErrore carries the reason, which is shown between pipe characters.
        If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, NomeDll, NomeEntity, oEnt, sErrore, False, "", "") = False Then
            oApp.MsgBoxInfo("ERRORE in fase di creazione Entity:" & vbNewLine & "|" & sErrore & "|")
            Return False
        Else
            oCleFaep = CType(oEnt, CLEQQFAEP)
            ' The handler is attached before oCleFaep.Init, so events raised during initialisation
            ' already reach GestisciEventiEntity.
            AddHandler oCleFaep.RemoteEvent, AddressOf GestisciEventiEntity
        End If
        If oCleFaep.Init(oApp, oScript, oMenu.oCleComm, NOME_TAB, False, "", "") = False Then
            ' A missing business file gets its own message, while any other Init failure returns
            ' False without one.
            If oCleFaep.ocleBusf Is Nothing Then
                oApp.MsgBoxInfo("BusinessFile non trovato, non è possibile aprire la console")
            End If
            Return False
        End If
        ' --- Istanzio il BusinessFile e lo inizializzo ---
        oCleFaep.ocleBusf.FormChiamante = Me
        oCleFaep.ocleBusf.Inizializzazione()

        BuonFine = True
        Return BuonFine
    End Function

#End Region ' Metodi Standard

#Region " DichiarazioniGrid"

    ''' <summary>
    ''' Declared WithEvents so that methods with Handles clauses can bind to these grid columns'
    ''' events.
    ''' </summary>
    Public WithEvents ie_statocontabile As SytaVan.NTSGridColumn

    Public WithEvents ie_operatoreassegnato As SytaVan.NTSGridColumn

    Public WithEvents ie_codmodellocontabile As SytaVan.NTSGridColumn

    Public WithEvents ie_modelloautomatico As SytaVan.NTSGridColumn

    Public WithEvents ie_docstampato As SytaVan.NTSGridColumn

    Public WithEvents xx_natura As SytaVan.NTSGridColumn

    Public WithEvents xx_registrata As SytaVan.NTSGridColumn

    Public WithEvents xx_regauto As SytaVan.NTSGridColumn

    Public WithEvents xx_registrabile As SytaVan.NTSGridColumn

    Public WithEvents xx_descmodcont As SytaVan.NTSGridColumn


#End Region 'DichiarazioniGrid

#Region " Dichiarazioni Menu "

    ''' <summary>
    ''' Toolbar entries, also WithEvents so their click handlers can bind through Handles.
    ''' </summary>
    Public WithEvents tlbSelezionaTutto As NTSBarMenuItem

    Public WithEvents tlbDeselezionaTutto As NTSBarMenuItem

    Public WithEvents tlbEstraiAllegatiSelezione As NTSBarMenuItem

    Public WithEvents tlbStampa As NTSBarButtonItem

    Public WithEvents tlbStampaVideo As NTSBarButtonItem

#End Region ' Dichiarazioni

#Region " Dichiarazioni NTS "

    Public WithEvents gbAssegnazioni As SytaVan.NTSGroupBox

    Public WithEvents ckModelloContabile As SytaVan.NTSCheckBox

    Public WithEvents ckOperatoreAssegnato As SytaVan.NTSCheckBox

    Public WithEvents cmdApplica As SytaVan.NTSButton

    Public WithEvents ckStatoContabile As SytaVan.NTSCheckBox

    Public WithEvents cmbStatoContabile As SytaVan.NTSComboBox

    Public WithEvents cmbTipoAnteprima As SytaVan.NTSComboBox

    Public WithEvents cmbOperatore As SytaVan.NTSComboBox

    Public WithEvents lbDescrModello As SytaVan.NTSLabel

    Public WithEvents ed_ModelloContabileDef As SytaVan.NTSTextBoxNum

    Public WithEvents NtsLabel1 As SytaVan.NTSLabel

#End Region ' Dichiarazioni NTS

    Public WithEvents cmbFiltroStatoContabile As SytaVan.NTSComboBox

    Public WithEvents wbDoc As SytaVan.NTSWebBrowser

    Public WithEvents lbAnteprima As SytaVan.NTSLabel

    Public WithEvents tlbRegistraFattureSelezionate As SytaVan.NTSBarMenuItem
End Class

Imports SytaVan.CLN__STD
Imports SytaVan.CLN__CFG
Imports SytaVan.CLS__CPCT
Imports SytaVan.CLE__APP
Imports SytaVan.CLE__CLDP
Imports SytaVan.CLE__MENU
Imports SytaVan.CLN__PUBLIC
Imports DevExpress.XtraEditors

Partial Public Class FRMQQFEIM
    Inherits SytaVan.FRM__CHIL

    Public WithEvents ckContabilizza As NTSCheckBox
    Public WithEvents xx_quadaeva01 As NTSGridColumn
    Public WithEvents xx_quadaeva02 As NTSGridColumn
    Public WithEvents xx_quadaeva03 As NTSGridColumn
    Public WithEvents xx_quadaeva04 As NTSGridColumn
    Public WithEvents xx_quadaeva05 As NTSGridColumn
    Public WithEvents xx_quadaeva06 As NTSGridColumn
    Public WithEvents xx_quadaeva07 As NTSGridColumn
    Public WithEvents xx_quadaeva08 As NTSGridColumn
    Public WithEvents xx_quadaeva09 As NTSGridColumn
    Public WithEvents xx_quadaeva10 As NTSGridColumn
    Public WithEvents xx_quadaeva11 As NTSGridColumn
    Public WithEvents xx_quadaeva12 As NTSGridColumn
    Public WithEvents xx_quadaeva13 As NTSGridColumn
    Public WithEvents xx_quadaeva14 As NTSGridColumn
    Public WithEvents xx_quadaeva15 As NTSGridColumn
    Public WithEvents xx_quadaeva16 As NTSGridColumn
    Public WithEvents xx_quadaeva17 As NTSGridColumn
    Public WithEvents xx_quadaeva18 As NTSGridColumn
    Public WithEvents xx_quadaeva19 As NTSGridColumn
    Public WithEvents xx_quadaeva20 As NTSGridColumn
    Public WithEvents xx_quadaeva21 As NTSGridColumn
    Public WithEvents xx_quadaeva22 As NTSGridColumn
    Public WithEvents xx_quadaeva23 As NTSGridColumn
    Public WithEvents xx_quadaeva24 As NTSGridColumn
    Public WithEvents mo_commeca2 As NTSGridColumn
    Public WithEvents mo_subcommeca2 As NTSGridColumn
    Public WithEvents xx_commeca2 As NTSGridColumn
    Public WithEvents xx_numordweb As NTSGridColumn
    Public WithEvents xx_versweb As NTSGridColumn
    Public WithEvents xx_datpar As NTSGridColumn
    Public WithEvents NtsGridView1 As NTSGridView
    Public WithEvents ckAutPag As NTSCheckBox
    Public WithEvents ckSalvAutomatico As NTSCheckBox
    Public WithEvents ckApriPrimaNota As NTSCheckBox


    Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP, Optional ByVal Ditta As String = "",
               Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean

        Dim sLastErr As String
        Dim oCleTmp As System.Object

        Init = False

        Try

            'Implementazione del BaseForm
            oMenu = Menu
            oApp = oMenu.App
            oCallParams = Param

            'Impostazioni varie
            'In questa forma ereditata dal menù è la ditta relativa al menù da cui si lancia il programma
            If Not Ditta = "" Then
                DittaCorrente = Ditta
            Else
                DittaCorrente = oApp.Ditta
            End If

            'Property per l'utilizzo della gestione documentale
            'N.B.: QUESTA PROPERTY SI USA NELLE SELECT DELLE QUERY DA ESEGUIRE per avere su UNA ditta QUELLA CORRENTE
            'N.B.: DETTA PROPERTY SI PUO' ANCHE NON MODIFICARE in modo che avremo sempre su una ditta la ditta collegata dal menu'
            GctlTipoDoc = ""

            InitializeComponent()

            'Memorizzo la dimensione una volta disegnata per permettere il rirdimensionamento minimo
            Me.MinimumSize = Me.Size

            'INSTANZE'
            'Creo la istanza alla dll dell'entity

            sLastErr = ""
            oCleTmp = Nothing
            If Not CLN__STD.NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "BNQQFEIM", "BEQQFEIM",
                                   oCleTmp, sLastErr, False, "", "") Then
                oApp.MsgBoxErr(oApp.Tr(Me, 128049428564715938, "ERRORE in fase di creazione Entity:" & vbCrLf & "|" & sLastErr & "|"))
                Init = False
                Exit Function
            End If


            ' oCleTmp is late bound here. If the created object is not a CLEQQFEIM, the assignment
            ' throws and GestErr handles it.
            oCleFEIM = oCleTmp
            ' The handler is attached before oCleFEIM.Init, so any event raised while initialising
            ' already reaches the form.
            AddHandler oCleFEIM.RemoteEvent, AddressOf GestisciEventiEntity
            ' If Init fails, bBusFileOk keeps its default False.
            If Not oCleFEIM.Init(oApp, NTSScript, oMenu.oCleComm, "LANBERIA_FEPA_Fatture", False, "", "") Then Return (False)


            ' Without call parameters, the update checks in Load depend on the electronic
            ' invoicing module being enabled. With call parameters they always run.
            If oCallParams Is Nothing Then
                If Not oCleFEIM.ocleBusF.IsModuloFatturazioneElettronicaAbilitato Then
                    bBusFileOk = False
                Else
                    bBusFileOk = True
                End If
            Else
                bBusFileOk = True
            End If

            Init = True

        Catch ex As Exception
            GestErr(ex, Me)
        End Try

    End Function

    Public Overridable Sub FRMQQFEIM_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Me.Cursor = Cursors.WaitCursor

            If bBusFileOk Then
                ' If the business file is not up to date the load stops here and the form stays
                ' open, without binding or the component checks. The Finally block still restores
                ' the cursor.
                If Not oCleFEIM.ocleBusF.IsBusinessFileAggiornato() Then Exit Sub

                ' Procedure di verifica aggiornamento componenti
                ' ----------------------------------------------
                If Not VerificaComponentiBf() Then
                    Me.Close()
                    Exit Sub
                End If

            End If


            'Per gestire il layout delle finestra figlie, in caso di pannello comandi esteso
            InitControls()
            ' Must run before ApriDoc below, which works on oCleVeboll.
            oCleFEIM.InitExtBoll(oCleVeboll)

            ckContabilizza.Checked = oCleFEIM.GetDefaultContabilizzazione()

            ' If the document cannot be opened the form closes, since nothing could be bound.
            If Not oCleVeboll.ApriDoc(DittaCorrente, True, "L", 0, " ", 0,
                                        dsFeImmRicevuta) Then
                Me.Close()
                Exit Sub
            End If

            SetStatoBus(0)


            ' dsFeImmRicevuta is filled by ApriDoc, so the TESTMAG table exists only after that
            ' call succeeds.
            dcTestaMag.DataSource = dsFeImmRicevuta.Tables("TESTMAG")

            ' Runs after DataSource is set, so the controls bind to the header table.
            BindingSource()

            'Property per l'utilizzo della gestione documentale
            'N.B.: DETTA PROPERTY SI PUO' ANCHE NON MODIFICARE in modo che avremo sempre su una ditta la ditta collegata dal menu'
            GctlTipoDoc = ""

            GctlSetRoules()    'Chiamata utilizzata per modificare e aggiungere impostazioni dopo l'inizializzazione
            ' Defaults are applied after the rules set just above.
            GctlApplicaDefaultValue(False)

            ' Opening the journal entry needs posting, so it is cleared after the defaults
            ' whenever posting is off.
            If ckContabilizza.Checked = False Then
                ckApriPrimaNota.Checked = False
            End If

        Catch ex As Exception
            GestErr(ex, Me)
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Public Overridable Function VerificaComponentiBf() As Boolean

        VerificaComponentiBf = True

        Dim iNuoviInst As Integer = 0, iDllOk As Integer = 0
        ' The name and version passed on are those of the assembly holding this form, not of the
        ' entity DLL.
        Dim sClasse As String = GetType(FRMQQFEIM).Assembly.GetName.Name
        Dim sVersione As String = GetType(FRMQQFEIM).Assembly.GetName.Version.ToString
        Dim sLastError As String = ""
        Dim bUpdateRequired As Boolean

        ' Aggiornamento database
        ' ----------------------
        oCleFEIM.ocleBusF.AggiornaDatabaseBusiness(iNuoviInst, iDllOk)

        ' Verifica versione dll
        ' ---------------------
        If oCleFEIM.ocleBusF.VerificaVersioneDll(sClasse, sVersione, sLastError, bUpdateRequired) Then
            If bUpdateRequired Then
                Return False
            End If
        End If


    End Function


End Class

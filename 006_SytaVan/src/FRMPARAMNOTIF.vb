' Shows a dialog that collects a date range and a keep-notifications flag, and hands them back to
' the caller through the shared parameter object oPar. Init must run first to set up the menu,
' app, company and components. InitEntity then attaches the entity, whose remote events reach
' GestisciEventiEntity until the form closes. On load the start date is derived from the entity's
' day count, and each button writes its outcome to oPar before closing.
Imports System.Windows.Forms
Imports SytaVan.CLN__STD
Imports SytaVan.CLE__STD
Imports SytaVan.VbUtility
Imports DevExpress.XtraBars

Public Class FRMPARAMNOTIF

   Public oPar As CLE__CLDP
   Public oCleCofa As CLEQQCOFE = Nothing

   ''' <summary>
   ''' Returns True only if setup finishes; on an exception GestErr reports it and the result stays
   ''' False. An empty Ditta falls back to the application's company.
   ''' </summary>
   Public Function Init(ByRef Menu As CLE__MENU, ByRef Param As CLE__CLDP _
                           , Optional Ditta As String = "" _
                           , Optional ByRef SharedControls As CLE__EVNT = Nothing) As Boolean
      Try
         oMenu = Menu
         oApp = oMenu.App
         If Ditta <> "" Then
            DittaCorrente = Ditta
         Else
            DittaCorrente = oApp.Ditta
         End If

         Call Me.InitializeComponent()
         ' The designer size becomes the minimum, so the form cannot shrink below its layout.
         MinimumSize = Size

         oPar = Param

         Init = True
      Catch Err As Exception
         GestErr(Err, Me, "")
      End Try
   End Function

   Public Overridable Sub InitEntity(ByRef cleCofa As CLEQQCOFE)
      oCleCofa = cleCofa
      AddHandler oCleCofa.RemoteEvent, AddressOf GestisciEventiEntity
   End Sub

   Private Sub FRMPARAMNOTIF_EntityFormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
      ' The guard covers a form closed without InitEntity having run.
      If oCleCofa IsNot Nothing Then RemoveHandler oCleCofa.RemoteEvent, AddressOf GestisciEventiEntity
   End Sub

   Public Overridable Sub InitControls()
      Try
         Try
            Me.Cursor = Cursors.WaitCursor
         Catch Err As Exception
         End Try

         edDataInizioScarico.NTSSetParam(oMenu, "Data inizio scarico", False)
         edDataFineScarico.NTSSetParam(oMenu, "Data fine scarico", False)
         ckMantieniNotifiche.NTSSetParam(oMenu, "Mantieni notifiche", "S", "N")

         'Eseguo eventuale Script Inizializzazione di tutti i Controllati Nts del Form
         NTSScriptExec("InitControls", Me, Nothing)

      Catch Err As Exception
         GestErr(Err, Me, "")
      Finally
         Me.Cursor = Cursors.Default
      End Try
   End Sub

   Public Overloads Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
      Try
         Select Case e.TipoEvento
            Case "hhntsp_apri_file_sbc"
               ' Only this event type is handled here; any other goes to the base class.
               IS_ShowFileOnSbc(e.Message)
            Case Else
               MyBase.GestisciEventiEntity(sender, e)
         End Select
      Catch Err As Exception
         GestErr(Err, Me, "")
      End Try
   End Sub

   Public Overridable Sub FRMPARAMNOTIF_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

      Dim iGiorni As Integer = 0

      Try
         Me.Cursor = Cursors.WaitCursor

         InitControls()
         ' oCleCofa must already be set by InitEntity, or this call fails and GestErr reports it.
         ' If iGiorni stays 0, the range starts today.
         oCleCofa.NumeroGiorniRecuperoEmail(iGiorni)

         ' With iGiorni 7 and today the 10th, the range runs from the 3rd to the 11th.
         edDataInizioScarico.Text = Date.Today.AddDays(iGiorni * -1).ToShortDateString
         edDataFineScarico.Text = Date.Today.AddDays(1).ToShortDateString

         GctlSetRoules()
      Catch Err As Exception
         GestErr(Err, Me, "")
      Finally
         Me.Cursor = Cursors.Default
      End Try
   End Sub

   Public Overridable Sub cmdAnnulla_Click(sender As System.Object, e As System.EventArgs) Handles cmdAnnulla.Click
      Try
         ' bPar1 False tells the caller the dialog was cancelled.
         oPar.bPar1 = False
         Close()
      Catch Err As Exception
         GestErr(Err, Me, "")
      End Try
   End Sub

   Public Overridable Sub cmdLeggiNotifiche_Click(sender As System.Object, e As System.EventArgs) Handles cmdLeggiNotifiche.Click
      Try
         ' Dates pass as display text in the current culture's short date format.
         oPar.strPar1 = edDataInizioScarico.Text
         oPar.strPar2 = edDataFineScarico.Text
         oPar.bPar2 = ckMantieniNotifiche.Checked

         oPar.bPar1 = True
         Close()
      Catch Err As Exception
         GestErr(Err, Me, "")
      End Try
   End Sub

End Class

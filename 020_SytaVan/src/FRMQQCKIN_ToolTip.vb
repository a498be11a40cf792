' Drives a diagnostic form that runs a series of environment checks and keeps a written
' description of each check in its editor's Tag. The Elabora toolbar button sets bElabON, clears
' the controls, calls LoadToolTips, runs Elaborazione, calls LoadToolTips again and shows a
' translated summary. While bElabON is set, clicks on the three group boxes are ignored.
' CtrlMyTag_Ini must run before CtrlMyTag_SetDoc, because SetDoc casts every editor's Tag to
' CKIN_TAG and writes into its CkDoc. SetControlGraphics colours the Business and Business File
' panels and restyles named group boxes, which it finds with the recursive GetControlsOfType
' helper.
Imports System.Windows.Forms
Imports BNHHBUSF
Imports BNHHBUSF.BNINTEGRBusSdk
Imports System.Collections.Generic
Imports System.Linq
Imports DevExpress.XtraEditors

Partial Public Class FRMQQCKIN
  Inherits FRM__CHIL

  ''' <summary>
  ''' True only while tlbElabora_ItemClick is running, because its Finally block clears it.
  ''' fm_MouseClick_Handler does nothing while this is True.
  ''' </summary>
  Public bElabON As Boolean

  ''' <summary>
  ''' Dark and light colour pairs. SetControlGraphics gives the dark shade to a top label and the
  ''' light shade to panels: orange for Business File, blue for Business.
  ''' </summary>
  Public CKIN_Color_BF_Dark As System.Drawing.Color = Color.DarkOrange
  Public CKIN_Color_BF_Light As System.Drawing.Color = Color.Orange
  Public CKIN_Color_Bus_Dark As System.Drawing.Color = Color.DeepSkyBlue
  Public CKIN_Color_Bus_Light As System.Drawing.Color = Color.LightSkyBlue

  ''' <summary>
  ''' fmDLL, fmDB and fmLnk are the three boxes whose MouseClick is wired by
  ''' fm_Set_MouseClick_Handler.
  ''' </summary>
  Public WithEvents fmDLL As NTSGroupBox
  Public WithEvents fmDB As NTSGroupBox
  Public WithEvents fmLnk As NTSGroupBox
  Public WithEvents pnLnkBF As NTSPanel


#Region "Topics di base:  Cliccabilità su di un fieldmaster anche in versione disabilitata"
  Public Overridable Sub fm_Set_MouseClick_Handler()
    Try
      ' Removing the handler before adding it leaves exactly one subscription per box. Calling
      ' this method repeatedly therefore never makes one click show the message twice.
      ' RemoveHandler on a handler that is not attached does nothing.
      RemoveHandler Me.fmLnk.MouseClick, AddressOf fm_MouseClick_Handler
      AddHandler Me.fmLnk.MouseClick, AddressOf fm_MouseClick_Handler
      RemoveHandler Me.fmDB.MouseClick, AddressOf fm_MouseClick_Handler
      AddHandler Me.fmDB.MouseClick, AddressOf fm_MouseClick_Handler
      RemoveHandler Me.fmDLL.MouseClick, AddressOf fm_MouseClick_Handler
      AddHandler Me.fmDLL.MouseClick, AddressOf fm_MouseClick_Handler
    Catch ex As Exception
      Call GestErr(ex, Me)
    End Try
  End Sub
  ''' <param name="sender" >il fieldmaster selezionato</param>
  ''' <param name="e" >generico</param>
  Public Overridable Sub fm_MouseClick_Handler(ByVal sender As Object, ByVal e As MouseEventArgs)
    Dim ofm As Control = Nothing
    Try
      If Not bElabON Then 'L'handler viene gestito solo se la procedura non è in fase di elaborazione
        ' A sender that is not an NTSGroupBox makes this cast throw, and the exception goes to
        ' GestErr instead of showing a message.
        ofm = CType(sender, NTSGroupBox)
        ' Only a Tag whose string form is non-blank after trimming is shown. A Tag of Nothing or
        ' of only spaces produces no message box.
        If ofm.Tag IsNot Nothing AndAlso NTSCStr(ofm.Tag).Trim <> "" Then
          MsgBox(ofm.Tag)
        End If
      End If
    Catch ex As Exception
      Call GestErr(ex, Me)
    End Try
  End Sub

#End Region

#Region "Tlb Default : Elaborazione / Azzera / Esci / Help"

  Public Overridable Sub tlbElabora_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbElabora.ItemClick
    Dim sTmp As String = ""
    Try
      ' The flag is raised before any work so that group-box clicks are ignored for the whole run.
      ' The Finally block lowers it again even if a step throws.
      bElabON = True
      ClearControl()
      ' LoadToolTips runs once on the freshly cleared controls and again after Elaborazione has
      ' run.
      LoadToolTips()
      Elaborazione()
      LoadToolTips()
      ' Each summary line ends with CR LF followed by a "|" marker. The whole text passes through
      ' oApp.Tr before it is displayed.
      sTmp &= "Elaborazione conclusa" & Chr(13) & Chr(10) & "|"
      ' IsBis selects which hint follows the completion line: check each result through its Zoom,
      ' or hover the mouse over the section headers and controls.
      If IsBis() Then
        sTmp &= "Valutare l'esito dei singoli controlli tramite lo Zoom associato" & Chr(13) & Chr(10) & "|"
      Else
        sTmp &= "Valutare l'esito posizionando il mouse sulla testata delle singole sezioni e sui singoli controlli" & Chr(13) & Chr(10) & "|"
      End If
      ' Focus moves to the first check editor before the summary box appears.
      edLnkBus_BFWKeyByTxt.Select()
      oApp.MsgBoxInfo(oApp.Tr(Me, 0, sTmp))
    Catch ex As Exception
      Call GestErr(ex, Me)
    Finally
      bElabON = False
    End Try
  End Sub

  ''' <summary>
  ''' Runs the same clearing and tooltip reload as the start of an elaboration, but no checks. Any
  ''' exception here is discarded without calling GestErr.
  ''' </summary>
  Private Sub tlbReset_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbReset.ItemClick
    Try
      ClearControl()
      LoadToolTips()
    Catch ex As Exception
    End Try
  End Sub

  Public Overridable Sub tlbEsci_ItemClick(ByVal sender As Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
    Try
      Me.Close()
    Catch ex As Exception
      Call GestErr(ex, Me)
    End Try
  End Sub

#End Region

#Region "Override su GestisciEventiEntity"
  Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
    Try
      ' Only the event type hhntsp_apri_file_sbc is handled here; its Message is converted to a
      ' string and passed to IS_ShowFileOnSbc. Every other event falls through to the base class
      ' unchanged.
      If e.TipoEvento = "hhntsp_apri_file_sbc" Then
        IS_ShowFileOnSbc(CStr(e.Message))
      Else
        MyBase.GestisciEventiEntity(sender, e)
      End If
    Catch ex As Exception
      Call GestErr(ex, Me)
    End Try
  End Sub
#End Region

#Region "Gestione ToolTip"

  ''' <summary>
  ''' Gives each of the 21 check editors its own new CKIN_TAG. This must run before
  ''' CtrlMyTag_SetDoc. Running it again replaces the tags and so discards any CkDoc text already
  ''' written.
  ''' </summary>
  Public Overridable Sub CtrlMyTag_Ini()
    Try

      edLnkBus_BFWKeyByTxt.Tag = New CKIN_TAG
      edLnkBus_BFWKey.Tag = New CKIN_TAG
      edLnkBus_BFWKey_PathInst.Tag = New CKIN_TAG
      edLnkBus_BFWKey_BFAttivo.Tag = New CKIN_TAG
      edLnkBus_PathRpt.Tag = New CKIN_TAG
      edLnkBus_PathAgg.Tag = New CKIN_TAG
      edLnkBus_ObjBusf.Tag = New CKIN_TAG

      edLnkBF_AccDbIni.Tag = New CKIN_TAG
      edLnkBF_Sql.Tag = New CKIN_TAG
      edLnkBF_DbName.Tag = New CKIN_TAG
      edLnkBF_BusConn.Tag = New CKIN_TAG
      edLnkBF_PathRpt.Tag = New CKIN_TAG
      edLnkBF_PathAgg.Tag = New CKIN_TAG

      edDbBus_Arcproc.Tag = New CKIN_TAG
      edDbBus_Azienda.Tag = New CKIN_TAG
      edDbBus_Ditta.Tag = New CKIN_TAG
      edDbBus_Utente.Tag = New CKIN_TAG

      edDbBusBF_Arcproc.Tag = New CKIN_TAG
      edDbBusBF_Azienda.Tag = New CKIN_TAG
      edDbBusBF_Ditta.Tag = New CKIN_TAG
      edDbBusBF_Utente.Tag = New CKIN_TAG

    Catch ex As Exception
      Call GestErr(ex, Me)
    End Try
  End Sub
  ''' <summary>
  ''' Writes a description of each check into the CkDoc of its editor's CKIN_TAG. All assignments
  ''' share one Try, so a Tag that is missing or of another type stops the run at that editor.
  ''' GestErr is then called, and every later editor keeps no description.
  ''' </summary>
  Public Overridable Sub CtrlMyTag_SetDoc()
    Dim s As String = ""
    Try

      s = "Viene controllata l'esistenza e la valorizzazione del file 'BF_Key_LanveRen.txt' nella cartella programmi di Business."
      CType(edLnkBus_BFWKeyByTxt.Tag, CKIN_TAG).CkDoc = s

      s = "Viene controllata la presenza nel registro di Windows della cartella contenente le Info dell'ambiente Business File."
      CType(edLnkBus_BFWKey.Tag, CKIN_TAG).CkDoc = s

      s = "Controlli eseguiti sul parametro 'PathInstallazione' : " & Chr(13) & Chr(10) &
      "- Esistenza e valorizzazione del parametro" & Chr(13) & Chr(10) &
      "- Esistenza/raggiungibilita nel File System della cartella indicata nel parametro"
      CType(edLnkBus_BFWKey_PathInst.Tag, CKIN_TAG).CkDoc = s

      s = "Controlli eseguiti sul parametro 'BusinessFileAttivo' : " & Chr(13) & Chr(10) &
      "- Esistenza del parametro" & Chr(13) & Chr(10) &
      "- Corretta valorizzazione del parametro"
      CType(edLnkBus_BFWKey_BFAttivo.Tag, CKIN_TAG).CkDoc = s

      s = "Controlli eseguiti sull'ambiente Business : " & Chr(13) & Chr(10) &
      "- Valorizzazione percorso cartella Rpt" & Chr(13) & Chr(10) &
      "- Esistenza/Raggiungibilità cartella Rpt" & Chr(13) & Chr(10) &
      "- Esistenza/Raggiungibilità cartella Script" & Chr(13) & Chr(10) &
      "- Esistenza nella cartella Script del file DLLMAPEX.INI"
      CType(edLnkBus_PathRpt.Tag, CKIN_TAG).CkDoc = s

      s = "Controlli eseguiti sull'ambiente Business : " & Chr(13) & Chr(10) &
      "- Valorizzazione percorso cartella Agg" & Chr(13) & Chr(10) &
      "- Esistenza/Raggiungibilità cartella Agg"
      CType(edLnkBus_PathAgg.Tag, CKIN_TAG).CkDoc = s

      s = "Controlli eseguiti sull'integrazione Business/Business File : " & Chr(13) & Chr(10) &
      "- Esistenza nella cartella programmi di Business del file : " & Chr(13) & Chr(10) &
      "  BNHHBUSF.DLL" & Chr(13) & Chr(10) &
      "- Istanziamento oggetto integrazione Busf" & Chr(13) & Chr(10) &
      "- Istanziamento oggetto integrazione Sdk"
      CType(edLnkBus_ObjBusf.Tag, CKIN_TAG).CkDoc = s

      s = "Controllo esistenza nella cartella programmi di Business File del file : Accessodb.ini"
      CType(edLnkBF_AccDbIni.Tag, CKIN_TAG).CkDoc = s

      ' edLnkBF_Sql and edLnkBF_DbName receive identical description text.
      s = "Controllo connessione al DB Business File : " & Chr(13) & Chr(10) &
      "- Lettura parametri di connessione" & Chr(13) & Chr(10) &
      "- Check connessione"
      CType(edLnkBF_Sql.Tag, CKIN_TAG).CkDoc = s

      s = "Controllo connessione al DB Business File : " & Chr(13) & Chr(10) &
      "- Lettura parametri di connessione" & Chr(13) & Chr(10) &
      "- Check connessione"
      CType(edLnkBF_DbName.Tag, CKIN_TAG).CkDoc = s

      s = "Controllo valorizzazione in Business File dei parametri" & Chr(13) & Chr(10) &
      "di connessione ai db Azienda e Procedura di Business"
      CType(edLnkBF_BusConn.Tag, CKIN_TAG).CkDoc = s

      s = "Controlli sulla cartella Rpt di Business configurata in Business File :" & Chr(13) & Chr(10) &
      "- Valorizzazione" & Chr(13) & Chr(10) &
      "- Esistenza/Raggiungibilità (lato BF)" & Chr(13) & Chr(10) &
      "- Identità con cartella Rpt configurata in Business"
      CType(edLnkBF_PathRpt.Tag, CKIN_TAG).CkDoc = s

      s = "Controlli sulla cartella Agg di Business configurata in Business File :" & Chr(13) & Chr(10) &
      "- Valorizzazione" & Chr(13) & Chr(10) &
      "- Esistenza/Raggiungibilità (lato BF)" & Chr(13) & Chr(10) &
      "- Identità con cartella Agg configurata in Business"
      CType(edLnkBF_PathAgg.Tag, CKIN_TAG).CkDoc = s

      s = "Lettura info Business : Istanza e nome Db Procedura corrente"
      CType(edDbBus_Arcproc.Tag, CKIN_TAG).CkDoc = s

      s = "Lettura info Business : Istanza e nome Db Azienda corrente"
      CType(edDbBus_Azienda.Tag, CKIN_TAG).CkDoc = s

      s = "Lettura info Business : Nome Ditta corrente"
      CType(edDbBus_Ditta.Tag, CKIN_TAG).CkDoc = s

      s = "Lettura info Business : Nome Utente corrente"
      CType(edDbBus_Utente.Tag, CKIN_TAG).CkDoc = s

      s = "Controlli sul DB procedura di Business configurato in Business File :" & Chr(13) & Chr(10) &
      "- Valorizzazione" & Chr(13) & Chr(10) &
      "- Esistenza/Raggiungibilità (lato BF)" & Chr(13) & Chr(10) &
      "- Identità con Db procedura Business corrente"
      CType(edDbBusBF_Arcproc.Tag, CKIN_TAG).CkDoc = s

      s = "Controlli sul DB azienda di Business configurato in Business File :" & Chr(13) & Chr(10) &
      "- Valorizzazione" & Chr(13) & Chr(10) &
      "- Esistenza/Raggiungibilità (lato BF)" & Chr(13) & Chr(10) &
      "- Identità con Db azienda Business corrente"
      CType(edDbBusBF_Azienda.Tag, CKIN_TAG).CkDoc = s

      ' The Ditta and Utente descriptions end with a trailing CR LF, unlike the others.
      s = "Controllo mappatura Ditta Business - Ditta Business File" & Chr(13) & Chr(10)
      CType(edDbBusBF_Ditta.Tag, CKIN_TAG).CkDoc = s

      s = "Controllo mappatura Utente Business - Utente Business File" & Chr(13) & Chr(10)
      CType(edDbBusBF_Utente.Tag, CKIN_TAG).CkDoc = s

    Catch ex As Exception
      Call GestErr(ex, Me)
    End Try
  End Sub

#End Region

#Region "Set DevExpress Control Graphics"

  ''' <summary>
  ''' Applies the colour pairs declared at the top of the class, blue for the Business side and
  ''' orange for the Business File side.
  ''' </summary>
  Public Overridable Sub SetControlGraphics()
    Try

      'Ambiente Business
      lbTopBus.BackColor = CKIN_Color_Bus_Dark
      pnLnkBus.BackColor = CKIN_Color_Bus_Light
      pnDbBus.BackColor = CKIN_Color_Bus_Light

      'ambiente BusinessFile
      lbTopBF.BackColor = CKIN_Color_BF_Dark
      pnLnkBF.BackColor = CKIN_Color_BF_Light
      pnDbBusBF.BackColor = CKIN_Color_BF_Light

      'Sezione dll
      fpDLL.BackColor = CKIN_Color_Bus_Light

      'BOX FM
      Dim oFM As NTSGroupBox
      ' The search is recursive, so matching boxes nested inside panels are styled as well. Both
      ' sides of each name comparison are lower-cased, so matching ignores case. Any other
      ' NTSGroupBox keeps its appearance.
      For Each oFM In GetControlsOfType(Of NTSGroupBox)(Me, True)
        If oFM.Name.ToLower = "fmLnk".ToLower Or
           oFM.Name.ToLower = "fmDB".ToLower Or
           oFM.Name.ToLower = "fmDLL".ToLower Or
           oFM.Name.ToLower = "fmAssemblyBus".ToLower Or
           oFM.Name.ToLower = "fmAssemblyBf".ToLower Or
           oFM.Name.ToLower = "fmAssemblyMissing".ToLower Or
           oFM.Name.ToLower = "fmMsgIntegrazione".ToLower Or
           oFM.Name.ToLower = "fmModuliAbilitati".ToLower Then

          Dim fnt As Font = oFM.AppearanceCaption.Font
          ' The new font adds Bold to the caption's existing style. Repeated calls still give a
          ' bold font, because combining Bold with Or a second time changes nothing.
          oFM.AppearanceCaption.Font = New Font(fnt, fnt.Style Or FontStyle.Bold)
          oFM.AppearanceCaption.ForeColor = Color.Black 'Nero per leggibalita
          oFM.AppearanceCaption.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center

          ' Default look-and-feel is switched off for this box, so the skin name and mask colour
          ' set next apply to it alone.
          oFM.LookAndFeel.UseDefaultLookAndFeel = False
          oFM.LookAndFeel.SkinName = "Glass Oceans"
          oFM.LookAndFeel.SkinMaskColor = Color.Silver
        End If
      Next

    Catch ex As Exception
      Call GestErr(ex, Me)
    End Try
  End Sub

#End Region

#Region "Funzioni di utilità"

  ''' <summary>
  ''' Walks the tree depth-first: each child is tested and added before its own children are
  ''' searched, and the parent itself is never included. Example: a form whose children are panel P,
  ''' holding group boxes A and B, then group box C. It returns A, B, C when searchContainers is
  ''' True and only C when it is False. A matching control that holds children is both returned and
  ''' searched.
  ''' </summary>
  Function GetControlsOfType(Of ctrlType As {Control})(parent As Control, searchContainers As Boolean) As IEnumerable(Of ctrlType)
    Dim results As New List(Of ctrlType)
    For Each ctrl As Control In parent.Controls
      If TypeOf ctrl Is ctrlType Then
        results.Add(CType(ctrl, ctrlType))
      End If
      If searchContainers AndAlso ctrl.Controls.Count > 0 Then
        results.AddRange(GetControlsOfType(Of ctrlType)(ctrl, searchContainers))
      End If
    Next
    Return results
  End Function

#End Region

End Class

' Drives the FRMQQFDIN document form's data binding, its lifecycle and the events and requests
' coming from its business object oCleFdin. BindingSource maps the header controls to TESTMAG and
' TESTMAGC fields and rebinds them to dcTesta and dcTestac. GestisciEventiEntity and ChiediAChild
' react to messages from the business layer and from child edit forms, toggling controls and
' refreshing totals. ActivatedFirst restores layout values that FormClosing saves under the same
' "BSQQFDIN"/"RECENT" keys, and opens a document passed in oCallParams. The supplier and exercise
' validators check codes against the database and keep oCleFdin.lContoCF in step with the supplier
' box.
Imports System.Drawing
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraGrid.Columns
Imports DevExpress.XtraGrid.Views.Grid

Partial Public Class FRMQQFDIN
  Inherits FRM__CHIL

#Region " Funzioni Eventi "
  ''' <summary>
  ''' Existing bindings are removed first so the NTSDbField names set below are in place before
  ''' NTSFormAddDataBinding re-attaches the controls. If an exception occurs between the clear and
  ''' the re-add, it goes to GestErr and the controls stay unbound.
  ''' </summary>
  Public Overridable Sub BindingSource()
    Try

      ' Tolgo i binding al volo
      NTSFormClearDataBinding(Me)

      ' Imposto gli NTSDbField qui, lasciando liberi quelli impostati dalle binding
      CType(edTm_codpaga, NTSTextBox).NTSDbField = "testmag.tm_codpaga"
      lbXx_codpaga.NTSDbField = "testmag.xx_codpaga"

      ' Each of the eight numbered slots (_1 to _8) has a tippaga combo plus datsca, impsca and
      ' impscav text boxes. The impscav boxes are the ones GestisciEventiEntity hides when
      ' tm_valuta is zero.
      cbTm_tippaga_8.NTSDbField = "TESTMAG.tm_tippaga_8"
      cbTm_tippaga_7.NTSDbField = "TESTMAG.tm_tippaga_7"
      cbTm_tippaga_6.NTSDbField = "TESTMAG.tm_tippaga_6"
      cbTm_tippaga_5.NTSDbField = "TESTMAG.tm_tippaga_5"
      CType(edTm_impsca_2, NTSTextBox).NTSDbField = "TESTMAG.tm_impsca_2"
      cbTm_tippaga_4.NTSDbField = "TESTMAG.tm_tippaga_4"
      CType(edTm_impsca_3, NTSTextBox).NTSDbField = "TESTMAG.tm_impsca_3"
      cbTm_tippaga_3.NTSDbField = "TESTMAG.tm_tippaga_3"
      CType(edTm_impsca_4, NTSTextBox).NTSDbField = "TESTMAG.tm_impsca_4"
      cbTm_tippaga_2.NTSDbField = "TESTMAG.tm_tippaga_2"
      CType(edTm_impsca_5, NTSTextBox).NTSDbField = "TESTMAG.tm_impsca_5"
      CType(edTm_datsca_8, NTSTextBox).NTSDbField = "TESTMAG.tm_datsca_8"
      CType(edTm_datsca_7, NTSTextBox).NTSDbField = "TESTMAG.tm_datsca_7"
      CType(edTm_datsca_6, NTSTextBox).NTSDbField = "TESTMAG.tm_datsca_6"
      CType(edTm_datsca_5, NTSTextBox).NTSDbField = "TESTMAG.tm_datsca_5"
      CType(edTm_impsca_6, NTSTextBox).NTSDbField = "TESTMAG.tm_impsca_6"
      CType(edTm_datsca_4, NTSTextBox).NTSDbField = "TESTMAG.tm_datsca_4"
      CType(edTm_datsca_3, NTSTextBox).NTSDbField = "TESTMAG.tm_datsca_3"
      CType(edTm_impsca_7, NTSTextBox).NTSDbField = "TESTMAG.tm_impsca_7"
      CType(edTm_datsca_2, NTSTextBox).NTSDbField = "TESTMAG.tm_datsca_2"
      CType(edTm_impsca_8, NTSTextBox).NTSDbField = "TESTMAG.tm_impsca_8"
      CType(edTm_impscav_8, NTSTextBox).NTSDbField = "TESTMAG.tm_impscav_8"
      CType(edTm_impscav_7, NTSTextBox).NTSDbField = "TESTMAG.tm_impscav_7"
      CType(edTm_impscav_6, NTSTextBox).NTSDbField = "TESTMAG.tm_impscav_6"
      CType(edTm_impscav_5, NTSTextBox).NTSDbField = "TESTMAG.tm_impscav_5"
      CType(edTm_impscav_4, NTSTextBox).NTSDbField = "TESTMAG.tm_impscav_4"
      CType(edTm_impscav_1, NTSTextBox).NTSDbField = "TESTMAG.tm_impscav_1"
      CType(edTm_impscav_3, NTSTextBox).NTSDbField = "TESTMAG.tm_impscav_3"
      CType(edTm_impscav_2, NTSTextBox).NTSDbField = "TESTMAG.tm_impscav_2"
      cbTm_tippaga_1.NTSDbField = "TESTMAG.tm_tippaga_1"
      CType(edTm_datsca_1, NTSTextBox).NTSDbField = "TESTMAG.tm_datsca_1"
      CType(edTm_impsca_1, NTSTextBox).NTSDbField = "TESTMAG.tm_impsca_1"
      CType(edTm_dtcomiva, NTSTextBox).NTSDbField = "TESTMAG.tm_dtcomiva"
      CType(edTm_diffda, NTSTextBox).NTSDbField = "TESTMAG.tm_diffda"
      CType(edTm_diffiva, NTSTextBox).NTSDbField = "TESTMAG.tm_diffiva"
      ' The field name goes on the check box's inner NTSText text box, not on the check control
      ' itself.
      CType(ckTm_flscdb.NTSText, NTSTextBox).NTSDbField = "TESTMAG.tm_flscdb"
      CType(edTm_numprot, NTSTextBox).NTSDbField = "TESTMAG.tm_numprot"
      CType(edTm_alfpro, NTSTextBox).NTSDbField = "TESTMAG.tm_alfpro"
      CType(edTm_nregiva, NTSTextBox).NTSDbField = "TESTMAG.tm_nregiva"
      CType(edTm_datpar, NTSTextBox).NTSDbField = "TESTMAG.tm_datpar"
      CType(edTm_alfpar, NTSTextBox).NTSDbField = "TESTMAG.tm_alfpar"
      CType(edTm_numpar, NTSTextBox).NTSDbField = "TESTMAG.tm_numpar"
      CType(edTm_totomagv, NTSTextBox).NTSDbField = "TESTMAG.tm_totomagv"
      CType(edTm_bolliv, NTSTextBox).NTSDbField = "TESTMAG.tm_bolliv"
      CType(edTm_speincv, NTSTextBox).NTSDbField = "TESTMAG.tm_speincv"
      CType(edTm_totomag, NTSTextBox).NTSDbField = "TESTMAG.tm_totomag"
      CType(edTm_bolli, NTSTextBox).NTSDbField = "TESTMAG.tm_bolli"
      CType(edTm_speinc, NTSTextBox).NTSDbField = "TESTMAG.tm_speinc"
      ' This is the only field mapped to TESTMAGC instead of TESTMAG, so it is bound through
      ' dcTestac below.
      CType(edTm_numdocex, NTSTextBox).NTSDbField = "TESTMAGC.tm_numdocex"


      ' Rinizializzo il BindingSource o resetto i dati
      NTSFormAddDataBinding(dcTesta, Me)
      NTSFormAddDataBinding(dcTestac, Me)

    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Dispatches on the text of TipoEvento before the first ':'. The text after it, parts(1),
  ''' carries the payload, and any further ':' segments are ignored.
  ''' </summary>
  Public Overrides Sub GestisciEventiEntity(ByVal sender As Object, ByRef e As NTSEventArgs)
    Try
      Dim parts() As String = e.TipoEvento.Split(":"c)
      Select Case parts(0)
        ' This event is consumed with no action so that it does not fall through to the base
        ' handler.
        Case "AggiornaMemoCastelletti"
        Case "EsitoCastelletti"
          Me.edEsito.Text = e.Message
        Case "CambioValuta"
          ' Reads tm_valuta from the first TESTMAG row of dsFdi2, so that table must hold a row.
          ' Zero hides every currency-amount control and label; any other value shows the same
          ' set. The two lists must be kept in step.
          If NTSCInt(dsFdi2.Tables("TESTMAG").Rows(0).Item("tm_valuta")) = 0 Then
            Me.xx_impostav.Visible = False
            Me.xx_imponibv.Visible = False
            Me.xx_impcontv.Visible = False
            Me.lbImportoValuta.Visible = False

            CType(Me.edTm_impscav_1, NTSTextBox).Visible = False
            CType(Me.edTm_impscav_2, NTSTextBox).Visible = False
            CType(Me.edTm_impscav_3, NTSTextBox).Visible = False
            CType(Me.edTm_impscav_4, NTSTextBox).Visible = False
            CType(Me.edTm_impscav_5, NTSTextBox).Visible = False
            CType(Me.edTm_impscav_6, NTSTextBox).Visible = False
            CType(Me.edTm_impscav_7, NTSTextBox).Visible = False
            CType(Me.edTm_impscav_8, NTSTextBox).Visible = False
            CType(Me.edTm_bolliv, NTSTextBox).Visible = False
            CType(Me.edTm_totomagv, NTSTextBox).Visible = False
            CType(Me.edTm_speincv, NTSTextBox).Visible = False
            Me.lbTm_bolliv.Visible = False
            Me.lbTm_totomagv.Visible = False
            Me.lbTm_speincv.Visible = False
            Me.lbInValuta.Visible = False
          Else
            GctlSetVisible(Me.xx_impostav)
            GctlSetVisible(Me.xx_imponibv)
            GctlSetVisible(Me.xx_impcontv)
            GctlSetVisible(Me.lbImportoValuta)

            GctlSetVisible(Me.edTm_impscav_1)
            GctlSetVisible(Me.edTm_impscav_2)
            GctlSetVisible(Me.edTm_impscav_3)
            GctlSetVisible(Me.edTm_impscav_4)
            GctlSetVisible(Me.edTm_impscav_5)
            GctlSetVisible(Me.edTm_impscav_6)
            GctlSetVisible(Me.edTm_impscav_7)
            GctlSetVisible(Me.edTm_impscav_8)
            GctlSetVisible(Me.edTm_bolliv)
            GctlSetVisible(Me.edTm_totomagv)
            GctlSetVisible(Me.edTm_speincv)
            GctlSetVisible(Me.lbTm_bolliv)
            GctlSetVisible(Me.lbTm_totomagv)
            GctlSetVisible(Me.lbTm_speincv)
            GctlSetVisible(Me.lbInValuta)
          End If

        Case "ApriDocum."
          ' The payload is split on '§' into a string, an integer, a string and an integer. For
          ' example, "X§5§S§12" calls ApriDoc("X", 5, "S", 12). With fewer than four items, or a
          ' missing ':' segment, an exception is raised and reported by GestErr.
          Dim strTmp() As String = parts(1).Split("§"c)
          ApriDoc(strTmp(0), NTSCInt(strTmp(1)), strTmp(2), NTSCInt(strTmp(3)))
        ' Matched against a constant of oCleFdin rather than a literal. The payload goes through
        ' CInt, so non-numeric text throws and reaches GestErr.
        Case oCleFdin.NEWNUMDOC_BY_NUMDOCBUSY
          Me.edNumero.TextInt = CInt(parts(1))
        Case Else
          MyBase.GestisciEventiEntity(sender, e)
      End Select
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub
#End Region

#Region " Handles Frm, Bar, RepositoryItems, Myback "

  ''' <summary>
  ''' Answers requests from child edit forms and always returns "". InizioModifiche disables saving,
  ''' the bottom bar, associated objects, the DDT grid and the castelletti tab, and FineModifiche
  ''' re-enables the same five controls. Both requests are ignored while bInApriDoc is set.
  ''' </summary>
  Public Overrides Function ChiediAChild(strAsk As String, strParams As String) As String
    Try
      Select Case strAsk
        Case "InizioModifiche"
          If Me.bInApriDoc Then Return ""
          Me.tlbSalva.Enabled = False
          Me.tlbBottom.Enabled = False
          Me.tlbOggettiAssociati.Enabled = False
          Me.grDDT.Enabled = False
          Me.tpCastelletti.Enabled = False

        Case "FineModifiche"
          If Me.bInApriDoc Then Return ""
          GctlSetEnable(Me.tlbSalva)
          GctlSetEnable(Me.tlbBottom)
          GctlSetEnable(Me.tlbOggettiAssociati)
          GctlSetEnable(Me.grDDT)
          GctlSetEnable(Me.tpCastelletti)

        Case "DocSalvato"
          ' Builds an NTSDoc key from the current DDT grid row (tipork, anno, serie, numdoc), so a
          ' current row must exist. It then refreshes that document in dttDoc before recalculating
          ' totals and regenerating the memo text, so both use the updated data.
          Dim oDoc As New NTSDoc(Me.DittaCorrente, NTSCStr(grvDDT.NTSGetCurrentDataRow.Item("tm_tipork")), NTSCInt(grvDDT.NTSGetCurrentDataRow.Item("tm_anno")), NTSCStr(grvDDT.NTSGetCurrentDataRow.Item("tm_serie")), NTSCInt(grvDDT.NTSGetCurrentDataRow.Item("tm_numdoc")))
          oCleFdin.AggiornaDatiDDT(dttDoc, oDoc)
          oCleFdin.CalcolaTotali(True)
          oCleFdin.GeneraTestoMemoCastelletti()
          AggiornaTotaliBus(False)
      End Select
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
    Return ""
  End Function

  ''' <summary>
  ''' Calls AggiornaDatabaseBusiness, then compares this assembly's name and version through
  ''' VerificaVersioneDll. Returns False only when that call returns True and also sets
  ''' bCheckVersione to True; in every other case it returns True.
  ''' </summary>
  Public Overridable Function VerificaComponentiBf() As Boolean
    Dim lProgRelease As Integer = 0
    Dim lProgReleaseDll As Integer = 0
    Dim strNomeComponente As String = GetType(FRMQQFDIN).Assembly.GetName.Name
    Dim strVersioneAttesa As String = GetType(FRMQQFDIN).Assembly.GetName.Version.ToString
    Dim strVersioneErrore As String = ""
    Dim bCheckVersione As Boolean

    oCleFdin.AggiornaDatabaseBusiness(lProgRelease, lProgReleaseDll)

    If oCleFdin.VerificaVersioneDll(strNomeComponente,
                                   strVersioneAttesa,
                                   strVersioneErrore,
                                   bCheckVersione) AndAlso
       bCheckVersione Then
      Return False
    Else
      Return True
    End If
  End Function


  ''' <summary>
  ''' Runs once on first activation. Each size falls back to half of its parent panel when no value
  ''' is saved: with pnMain 1000 pixels wide and no setting, pnBUS becomes 500 wide.
  ''' </summary>
  Public Overridable Sub FRMQQFDIN_ActivatedFirst(sender As Object, e As System.EventArgs) Handles Me.ActivatedFirst
    Dim strToken As String = ""
    Dim strNomeFattura As String = ""
    Dim strIdSdi As String = ""
    Dim lConto As Integer = 0
    Dim strErrore As String = ""

    Try
      Me.Cursor = Cursors.WaitCursor
      ' The toggle state is stored as "-1" or "0" by FormClosing, and CBool turns these back into
      ' True and False.
      DirectCast(Me.tlbBottom, DevExpress.XtraBars.BarBaseButtonItem).Down = CBool(oMenu.GetSettingBus("BSQQFDIN", "RECENT", ".", Me.tlbBottom.Name, ".", ".", "0"))


      pnBUS.Width = NTSCInt(oMenu.GetSettingBus("BSQQFDIN", "RECENT", ".", pnBUS.Name & "_Width", ".", ".", CInt(pnMain.Width / 2).ToString))
      pnXmlDDT_Singolo.Height = NTSCInt(oMenu.GetSettingBus("BSQQFDIN", "RECENT", ".", pnXmlDDT_Singolo.Name & "_Height", ".", ".", CInt(pnXML.Height / 2).ToString))
      pnBottom.Height = NTSCInt(oMenu.GetSettingBus("BSQQFDIN", "RECENT", ".", pnBottom.Name & "_Height", ".", ".", CInt(pnBUS.Height / 2).ToString))

      ' Mostro/Nascondo i check
      ckTm_flscdb_CheckedChanged(Nothing, Nothing)
      ' Calling both handlers with Nothing applies the visibility that matches each check box's
      ' current state.
      ckSbloccaScadenze_CheckedChanged(Nothing, Nothing)

      ' Nascondo menu non utilizzati
      tlbApriVisBF.Visible = False
      tlbXmlExecJoin.Visible = False
      tlbXmlDelFattElettrPass.Visible = False
      tlbXmlZoomFattElettrPass.Visible = False
      tlbXmlViewFattElettrPass.Visible = False

      ' gbBusBottom is shown only when bBusFileOk is set.
      If bBusFileOk Then
        GctlSetVisible(gbBusBottom)
      Else
        gbBusBottom.Visible = False
      End If

      ' Cleared before the call parameters are read. It becomes True only when the passed document
      ' passes the check and loads.
      bCalledFromConsFE = False


      If bModelliDocAbilitati Then
        ' Limito i modelli in base al tipo doc
        ref_MethodName = "LimitaModelliSuSingoloTipoRk"
        ' The limiting method is looked up by name on ceModd and invoked with "K". If the method
        ' is not found, ModDocError is raised instead.
        ref_MethodInfo = ceModd.GetType().GetMethod(ref_MethodName)
        If Not ref_MethodInfo Is Nothing Then
          ref_MethodInfo.Invoke(ceModd, New Object() {"K"})
        Else
          ModDocError("ActivatedFirst")
        End If
      End If


      ' lancio evento validatedForn
      edForn.Focus()

      If Not oCallParams Is Nothing Then
        If NTSCStr(oCallParams.strParam).Trim <> "" Then
          ' strParam must hold at least four ';'-separated items: token, name, id and account.
          ' Fewer items throw, GestErr reports the error, and the oCallParams reset below is
          ' skipped.
          Dim strListaParams() As String = Split(oCallParams.strParam, ";")
          strToken = strListaParams(0).Trim
          strNomeFattura = strListaParams(1).Trim
          strIdSdi = strListaParams(2).Trim
          lConto = NTSCInt(strListaParams(3))

          ' Acts only when strPar1 is "BNQQFAEP" and the token is "APRI". lConto is passed as both
          ' range bounds, so exactly one supplier is checked.
          If oCallParams.strPar1 = "BNQQFAEP" And strToken = "APRI" Then
            ' lConto is passed as both range bounds, so exactly one supplier is checked.
            If ChekSelectedFatt(strNomeFattura, strIdSdi, lConto, lConto, strErrore) Then
              XML_nomeFattura = strNomeFattura
              XML_idSdi = strIdSdi

              bCalledFromConsFE = True
              If LoadFattElettrPass(strNomeFattura, strIdSdi, strErrore) Then
                ' On success the account fills edForn, and focus moves to edNumero when document
                ' models are enabled, otherwise to edSerieDoc.
                edForn.Text = lConto.ToString
                If bModelliDocAbilitati Then
                  edNumero.Focus()
                Else
                  edSerieDoc.Focus()
                End If
              Else
                bCalledFromConsFE = False
              End If
            Else
              bCalledFromConsFE = False
            End If

            ' Any failure to check or load shows the collected error text, if there is any, and
            ' closes the form.
            If Not bCalledFromConsFE Then
              If strErrore <> "" Then
                oApp.MsgBoxInfo(strErrore)
              End If
              Me.Close()
            End If
          End If
        End If

        ' Whenever oCallParams exists, these three fields are reset after processing, whether or
        ' not a document was opened.
        oCallParams.strDatreg = NTSCStr(NTSCDate("0"))
        oCallParams.lNumreg = NTSCInt(0)
        oCallParams.bPar1 = False

      Else
        ' With no call parameters, the form starts with XML acquisition set to nessuna and the mix
        ' state off.
        SetStatoXML(CLE__BCON.TIPO_ACQUISIZIONE.nessuna)
        SetStatoMix(False)
      End If

    Catch ex As Exception
      GestErr(ex, Me)
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Sub

  ''' <summary>
  ''' Writes the same four keys that ActivatedFirst reads. If one save throws, the saves after it
  ''' are skipped.
  ''' </summary>
  Public Overridable Sub FRMQQFDIN_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    Try
      oMenu.SaveSettingBus("BSQQFDIN", "RECENT", ".", Me.tlbBottom.Name, IIf(DirectCast(Me.tlbBottom, DevExpress.XtraBars.BarBaseButtonItem).Down, "-1", "0").ToString, ".", True, True, False)

      oMenu.SaveSettingBus("BSQQFDIN", "RECENT", ".", pnBUS.Name & "_Width", pnBUS.Width.ToString, ".", True, True, False)
      oMenu.SaveSettingBus("BSQQFDIN", "RECENT", ".", pnXmlDDT_Singolo.Name & "_Height", pnXmlDDT_Singolo.Height.ToString, ".", True, True, False)
      oMenu.SaveSettingBus("BSQQFDIN", "RECENT", ".", pnBottom.Name & "_Height", pnBottom.Height.ToString, ".", True, True, False)


    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Errors from ChiusuraForm are swallowed, so closing always completes.
  ''' </summary>
  Public Overridable Sub FRMQQFDIN_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    Try
      oCleFdin.ocleBusf.ChiusuraForm()
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' While the supplier box has focus, the lookup table is switched to ANAGRA_FOR; otherwise the
  ''' request passes through unchanged. After an exception the function returns the default False.
  ''' </summary>
  Public Overrides Function NTSGetDataAutocompletamento(ByVal strTabName As String, ByVal strDescr As String, ByVal IsCrmUser As Boolean, ByRef dsOut As System.Data.DataSet) As Boolean
    Try
      If edForn.ContainsFocus Then
        strTabName = "ANAGRA_FOR"
      End If

      Return MyBase.NTSGetDataAutocompletamento(strTabName, strDescr, IsCrmUser, dsOut)
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Function

  ''' <summary>
  ''' The serie chosen in the model control is copied to edSerieDoc only when document models are
  ''' enabled.
  ''' </summary>
  Public Overridable Sub ceModd_NTSModelloSerieChanged(sender As Object, strValore As String)
    Try
      If Not bModelliDocAbilitati Then Exit Sub
      Me.edSerieDoc.Text = strValore
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Zero counts as empty and is not checked. An exercise code not found in TABESCO shows an error
  ''' and resets the field to 0.
  ''' </summary>
  Public Overridable Sub edEscomp_ValidatedAndChanged(sender As Object, e As EventArgs) Handles edEscomp.ValidatedAndChanged
    Dim strErrore As String = ""
    Dim dttAnagraf As DataTable

    Try
      If edEscomp.TextInt = 0 Then Exit Sub
      dttAnagraf = Nothing
      If Not oMenu.ValCodiceDb(edEscomp.Text, DittaCorrente, "TABESCO", "N", strErrore, dttAnagraf) Then
        oApp.MsgBoxErr(oApp.Tr(Me, 131593596958839209, "Esercizio non valido."))
        edEscomp.TextInt = 0
      End If
    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

  ''' <summary>
  ''' Zero clears the description and lContoCF. A code found with an_tipo "S" is rejected; otherwise
  ''' the text returned in strErrore is shown as the description. Every path that reaches the end
  ''' sets lContoCF to the field's value, which is 0 after a rejection.
  ''' </summary>
  Public Overridable Sub edForn_ValidatedAndChanged(sender As Object, e As EventArgs) Handles edForn.ValidatedAndChanged
    Dim strErrore As String = ""
    Dim dtRows As New DataTable

    Try
      If Me.edForn.TextInt = 0 Then
        Me.lbDesForn.Text = ""
        oCleFdin.lContoCF = 0
        Exit Sub
      End If

      If oMenu.ValCodiceDb(Me.edForn.Text, Me.DittaCorrente, "ANAGRA", "N", strErrore, dtRows) Then
        If NTSCStr(dtRows.Rows(0).Item("an_tipo")) = "S" Then
          oApp.MsgBoxErr(oApp.Tr(Me, 131593593332825596, "Non è possibile selezionare un sottoconto."))
          Me.edForn.TextInt = 0
          Me.lbDesForn.Text = ""
        Else
          lbDesForn.Text = strErrore
        End If
      Else
        oApp.MsgBoxErr(oApp.Tr(Me, 131593593385825596, "Fornitore non valido."))
        Me.edForn.TextInt = 0
        Me.lbDesForn.Text = ""
      End If

      oCleFdin.lContoCF = Me.edForn.TextInt

    Catch ex As Exception
      GestErr(ex, Me)
    End Try
  End Sub

#End Region

End Class

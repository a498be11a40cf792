' Adds the action handlers of an electronic-invoice console. Each action works on the rows of the
' TESTA table in dsCofe whose xx_selezionato is 'S', often narrowed by xx_stato, and hands them to
' oCleCofe for the real work. Every action except LeggiNotificheSdi first calls
' ValidazioniPreAzioni. On success an action calls ApriConsole and shows a closing message, and
' its Finally block restores the default cursor. Generation is the heaviest path: it runs a chain
' of checks that clear the selection flag on rows that fail, shows one combined warning, then
' generates the rest one by one while logging and updating a progress label.
Partial Public Class FRMQQCOFE
  Inherits FRM__CHIL

  ''' <summary>
  ''' Progress label written only by the generation loop, showing the current position and the
  ''' running success and failure counts.
  ''' </summary>
  Public WithEvents lblStatoAzione As NTSLabel

#Region " Azioni "
  ''' <summary>
  ''' Returns False when a blocking check stops it or nothing is left to process. It also returns
  ''' False after an exception, because the Catch branch sets no value. Otherwise it returns True
  ''' once the loop ends, even if single documents failed; per-document results appear only in
  ''' lblStatoAzione and the log.
  ''' </summary>
  Public Overridable Function GenerazioneFatturaElettronica(ByVal bSimulazione As Boolean, ByVal bRigenerazione As Boolean) As Boolean
    Dim sWhere As String = ""
    Dim sMsg As String = ""

    Dim ret As Boolean
    Dim drDocArr() As DataRow = Nothing
    Dim drDoc() As DataRow = Nothing
    Dim drArr() As DataRow = Nothing
    Dim drArrFC As DataRow()
    Dim drArrMancataRicezione As DataRow()
    Dim drTipoDocTD17_TD19 As DataRow()
    Dim drFattPrinota As DataRow()
    Dim drFornTD16_TD17_TD18_TD19 As DataRow()
    Dim dRagg As DataRow()

    Dim sMsgA As String = ""

    Try
      Me.Cursor = Cursors.WaitCursor

      ' When the pre-check fails, the Finally block still runs, so the cursor is reset and
      ' ChiudiFileLog is called.
      If Not ValidazioniPreAzioni() Then Return False

      ''''''''''''''

      sWhere = "xx_selezionato='S' and (hh_tipodocpn in ('TD08', 'TD16','TD17','TD18','TD19') or xx_tipo_documento in ('TD16','TD17','TD18','TD19') )"

      ' Matches rows on either the prima nota document type or the electronic document type.
      ' Attachments are aligned before any check below, so rows that are later deselected are
      ' aligned too.
      dRagg = dsCofe.Tables(TESTA).Select(sWhere)
      If dRagg.Length > 0 Then
        ' AGGIORNO GLI ALLEGATI IN BUSINESS
        For Each d As DataRow In dRagg
          oCleCofe._ocleBusF.AllineamentoAllegatiAutofattura(d)
        Next

      End If

      ' A single selected row that already has a DocEasy state blocks the whole action, not just
      ' that row.
      If dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND xx_stato_doceasy<>''").Length > 0 Then
        oApp.MsgBoxInfo("Ci sono delle fatture che sono state archiviate in DocEasy, per poterle rigenerare occorre prima cancellarle da DocEasy e rileggere lo stato" & vbCrLf &
        "Per stati tipo ScartoSdi non è possibile eseguire la cancellazione in DocEasy, ma si può comunque cancellare la fattura da questa console, rigenerarla e rimandarla a DocEasy")
        Return False
      End If

      ' Manually imported invoices block only regeneration; plain generation goes on.
      If bRigenerazione AndAlso dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND hh_num_fatt_manuale<>''").Length > 0 Then
        oApp.MsgBoxInfo("Nella selezione ci sono delle fatture che sono state importate manualmente, l'azione non consentita in questo caso")
        Return False
      End If

      ' From here each check selects rows that are still flagged 'S', sets them to 'N' and appends
      ' a message. Because every filter repeats xx_selezionato='S', a row dropped by an earlier
      ' check is not reported again by a later one.
      sWhere = "xx_selezionato='S' and  xx_tipo_documento in ('TD16') and xx_Righe_FattCollegate=0 "

      drArrFC = dsCofe.Tables(TESTA).Select(sWhere)

      If drArrFC.Length > 0 Then

        sMsgA &= "Sono presenti documenti con tipo TD16 integrazione fattura reverse charge interno FE che non hanno la sezione Dati fatture collegate valorizzate correttamente. " & vbCrLf & Environment.NewLine

        For Each drV As DataRow In drArrFC

          drV("xx_selezionato") = "N"

        Next

      End If



      sWhere = "xx_selezionato='S' and  xx_tipo_documento in ('TD17') and xx_Righe_FattCollegate=0 "


      drArrFC = dsCofe.Tables(TESTA).Select(sWhere)

      If drArrFC.Length > 0 Then

        sMsgA &= "Sono presenti documenti con tipo TD17 integrazione / autofattura per acquisto servizi dall'estero FE che non hanno la sezione Dati fatture collegate valorizzate correttamente. " & vbCrLf & Environment.NewLine

        For Each drV As DataRow In drArrFC

          drV("xx_selezionato") = "N"

        Next

      End If
      sWhere = "xx_selezionato='S' and  xx_tipo_documento in ('TD18') and xx_Righe_FattCollegate=0 "


      drArrFC = dsCofe.Tables(TESTA).Select(sWhere)

      If drArrFC.Length > 0 Then

        sMsgA &= "Sono presenti documenti con tipo TD18 integrazione per acquisto di beni intracomunitari FE che non hanno la sezione Dati fatture collegate valorizzate correttamente. " & vbCrLf & Environment.NewLine

        For Each drV As DataRow In drArrFC

          drV("xx_selezionato") = "N"

        Next

      End If

      sWhere = "xx_selezionato='S' and  xx_tipo_documento in ('TD19') and xx_Righe_FattCollegate=0 "


      drArrFC = dsCofe.Tables(TESTA).Select(sWhere)

      If drArrFC.Length > 0 Then

        sMsgA &= "Sono presenti documenti con tipo TD19 integrazione / autofattura per acquisto di beni ex art. 17 c.2 D PR 633/72 FE che non hanno la sezione Dati fatture collegate valorizzate correttamente. " & vbCrLf & Environment.NewLine

        For Each drV As DataRow In drArrFC

          drV("xx_selezionato") = "N"

        Next

      End If

      sWhere = "xx_selezionato='S' and  xx_tipo_documento in ('TD23','TD22','TD21') and xx_Righe_FattCollegate=0 "


      ''''''''''

      drArr = dsCofe.Tables(TESTA).Select(sWhere)

      If drArr.Length > 0 Then

        sMsgA &= "Sono presenti documenti con tipo TD21 - Autofattura per splafonamento o TD22 - Estrazione beni da Deposito IVA or TD23 integrazione estrazione beni da deposito IVA con versamento IVA che non hanno la sezione Dati fatture collegate valorizzate correttamente. " & vbCrLf & Environment.NewLine

        For Each drV As DataRow In drArr

          drV("xx_selezionato") = "N"

        Next

      End If

      ' A TD20 without linked invoices passes when xx_mancata_ricezione is anything other than
      ' 'N'.
      sWhere = "xx_selezionato='S' and xx_Righe_FattCollegate=0 and xx_tipo_documento in ('TD20') and xx_mancata_ricezione='N' "

      drArrMancataRicezione = dsCofe.Tables(TESTA).Select(sWhere)

      If drArrMancataRicezione.Length > 0 Then

        sMsgA &= "Sono presenti documenti con tipo TD20 Autofattura denuncia di fatturazione irregolare, che non hanno la sezione Dati fatture collegate valorizzate correttamente." &
                    "  Si deve valorizzare la sezione Dati fatture collegate o selezionare l'opzione 'Mancata ricezione'. " & vbCrLf & Environment.NewLine

        For Each drV As DataRow In drArrMancataRicezione

          drV("xx_selezionato") = "N"


        Next

      End If

      ' Rows whose hh_dichiarazione_intento equals 2 are dropped because, as the message states,
      ' they still need the declaration of intent.
      sWhere = "xx_selezionato='S' and hh_dichiarazione_intento=2"

      drDocArr = dsCofe.Tables(TESTA).Select(sWhere)

      If drDocArr.Length > 0 Then

        sMsgA &= "Sono presenti documenti che richiedono la valorizzazione della dichiarazione di intento." & vbCrLf & Environment.NewLine

        For Each drV As DataRow In drDocArr

          drV("xx_selezionato") = "N"


        Next

      End If



      ' The comparison is strictly greater than C_massimoImportoFE_semplificate, so a TD07 whose
      ' total equals the limit is kept.
      sWhere = "xx_selezionato='S' and xx_tipo_documento in ('TD07')  and hh_xxtotdoc>" & C_massimoImportoFE_semplificate.ToString

      drDocArr = dsCofe.Tables(TESTA).Select(sWhere)

      If drDocArr.Length > 0 Then

        sMsgA &= "Sono presenti fatture semplificate, il cui importo documento supera il valore massimo di euro 400." & vbCrLf & Environment.NewLine

        For Each drV As DataRow In drDocArr

          drV("xx_selezionato") = "N"


        Next

      End If


      ' For TD08/TD09 the amount limit applies only when there are no linked invoices, so an
      ' over-limit rectification with exactly one link passes this check.
      sWhere = "xx_selezionato='S' and xx_tipo_documento in ('TD08','TD09') and xx_Righe_FattCollegate=0  and hh_xxtotdoc>" & C_massimoImportoFE_semplificate.ToString

      drDocArr = dsCofe.Tables(TESTA).Select(sWhere)

      If drDocArr.Length > 0 Then

        sMsgA &= "Sono presenti fatture semplificate (TD08,TD09), senza la sezione dati fatture collegate valorizzata correttamente e il cui importo documento supera il valore massimo di euro 400." & vbCrLf & Environment.NewLine


        For Each drV As DataRow In drDocArr

          drV("xx_selezionato") = "N"


        Next

      End If




      ' Simplified documents may have 0 or 1 linked-invoice rows. For example, a TD08 with 2 links
      ' is dropped here.
      sWhere = "xx_selezionato='S' " &
     " and xx_tipo_documento in ('TD07','TD08','TD09') and xx_Righe_FattCollegate<>0 and xx_Righe_FattCollegate<>1  "
      drDocArr = dsCofe.Tables(TESTA).Select(sWhere)

      If drDocArr.Length > 0 Then

        sMsgA &= "Sono presenti fatture semplificate, che hanno la sezione Dati fatture collegate non correttamente valorizzate. " &
                 "Posso inserire al massimo una rettifica per ogni fattura semplificata. " & vbCrLf & Environment.NewLine

        For Each drV As DataRow In drDocArr

          drV("xx_selezionato") = "N"


        Next

      End If
      ' With exactly one link, the rectification date must be present.
      sWhere = "xx_selezionato='S' and xx_Righe_FattCollegate=1 and xx_tipo_documento in ('TD07','TD08','TD09') and    xx_Data_Rettifiche IS  NULL  "
      drDocArr = dsCofe.Tables(TESTA).Select(sWhere)

      If drDocArr.Length > 0 Then

        sMsgA &= "Sono presenti fatture semplificate, che hanno la sezione Dati fatture collegate non correttamente valorizzata. La data di rettifica non è valorizzzata correttamente " & vbCrLf & Environment.NewLine

        For Each drV As DataRow In drDocArr

          drV("xx_selezionato") = "N"


        Next

      End If

      ' This check covers TD08/TD09 only. A rectification date later than hh_xxdatdoc drops the
      ' row, while an equal date passes.
      sWhere = "xx_selezionato='S' and xx_Righe_FattCollegate=1 and xx_tipo_documento in ('TD08','TD09') and   xx_Data_Rettifiche>hh_xxdatdoc   "
      drDocArr = dsCofe.Tables(TESTA).Select(sWhere)

      If drDocArr.Length > 0 Then

        sMsgA &= "Sono presenti fatture semplificate, che hanno la sezione Dati fatture collegate con data di rettifica successiva a quella del documento. " & vbCrLf & Environment.NewLine

        For Each drV As DataRow In drDocArr

          drV("xx_selezionato") = "N"


        Next

      End If


      ' Applies to TD17/TD19 prima nota documents whose party has VAT subject type 'E' or 'R' and
      ' an attachment count of zero.
      sWhere = "xx_selezionato='S' and hh_tipodocpn in ('TD17','TD19') and xx_numallegati=0  and xx_tipo_sogg_iva in ('E','R') "

      drTipoDocTD17_TD19 = dsCofe.Tables(TESTA).Select(sWhere)

      If drTipoDocTD17_TD19.Length > 0 Then

        sMsgA &= "Sono presenti documenti (TD17,TD19), con fornitore extra CEE/RSM, privi di allegati " & vbCrLf & Environment.NewLine

        For Each drV As DataRow In drTipoDocTD17_TD19
          drV("xx_selezionato") = "N"

        Next

      End If


      ''''

      sWhere = "xx_selezionato='S' and hh_tipodocpn in ('TD08') and  xx_Righe_FattCollegate=0  and hh_xxtipobf=0 and hh_numregpn>0 "

      ' hh_xxtipobf=0 together with a positive hh_numregpn marks rows that come from prima nota.
      ' The same pair of conditions is used in the next two checks.
      drFattPrinota = dsCofe.Tables(TESTA).Select(sWhere)

      If drFattPrinota.Length > 0 Then

        sMsgA &= "Sono presenti fatture semplificate, da prima nota, che hanno la sezione Dati fatture collegate non correttamente valorizzate. " & vbCrLf & Environment.NewLine

        For Each drV As DataRow In drFattPrinota
          drV("xx_selezionato") = "N"

        Next

      End If

      ' isnull turns a null description into '', so a null and an empty hh_descrizione_nc are both
      ' rejected.
      sWhere = "xx_selezionato='S' and hh_tipodocpn in ('TD08')   and hh_xxtipobf=0 and hh_numregpn>0 and isnull(hh_descrizione_nc,'')='' "
      drFattPrinota = dsCofe.Tables(TESTA).Select(sWhere)

      If drFattPrinota.Length > 0 Then

        sMsgA &= "Sono presenti documenti (TD08), da prima nota, privi di dati descrizione di dettaglio " & vbCrLf & Environment.NewLine

        For Each drV As DataRow In drFattPrinota
          drV("xx_selezionato") = "N"

        Next

      End If


      ' '''''''''''''''

      sWhere = "xx_selezionato='S' and hh_tipodocpn in  ('TD16','TD17','TD18','TD19') " & vbCrLf &
                            "                            and hh_xxtipobf=0 and hh_numregpn>0 and hh_xxconto= hh_contopn "

      ' A prima nota TD16–TD19 is rejected when the document account equals the prima nota
      ' account.
      drFornTD16_TD17_TD18_TD19 = dsCofe.Tables(TESTA).Select(sWhere)

      If drFornTD16_TD17_TD18_TD19.Length > 0 Then

        sMsgA &= "Sono presenti documenti (TD016,TD17,TD18,TD19), da prima nota, con conto PN non correttamente valorizzato. " & vbCrLf & Environment.NewLine

        For Each drV As DataRow In drFornTD16_TD17_TD18_TD19
          drV("xx_selezionato") = "N"

        Next

      End If

      ' '''''''''''''''''''''''''''''''

      If sMsgA <> String.Empty Then
        ' All collected reasons appear in one message box. The deselected rows are simply skipped,
        ' and the action goes on with whatever is still selected.
        oApp.MsgBoxInfo(sMsgA)
      End If

      ' In simplified invoicing mode only the selection flag counts and no message is prepared.
      ' Otherwise plain generation also requires state IMP, while regeneration accepts any state.
      sWhere = "xx_selezionato='S'"

      If Not oCleCofe.bFatturazioneSemplificata Then
        If Not bRigenerazione Then
          sWhere &= " AND xx_stato=" & CLN__STD.CStrSQL("IMP")
          sMsg = "Nessun documento selezionato è nello stato di importato"
        Else
          sMsg = "Nessun documento selezionato"
        End If
      End If
      drDoc = dsCofe.Tables(TESTA).Select(sWhere)


      ' In simplified invoicing mode the method returns without telling the user.
      If drDoc.Length = 0 Then
        If Not oCleCofe.bFatturazioneSemplificata Then
          oApp.MsgBoxInfo(sMsg)
        End If
        Return False
      End If

      ' Asked only on regeneration, with Yes as the default. Both flags passed as True make
      ' AggiornaDatiFatture reread the data from Business, which replaces CIG/CUP values entered
      ' manually.
      If bRigenerazione AndAlso oApp.MsgBoxInfoYesNo_DefYes("Vuoi aggiornare i dati CIG, CUP e i dati ordini di acquisto rileggendoli da Business?" & vbCrLf &
               "ATTENZIONE: in caso affermativo verranno cancellati i dati CIG e CUP inseriti manualmente") = Windows.Forms.DialogResult.Yes Then
        oCleCofe.AggiornaDatiFatture(True, True, drDoc)

      End If

      Dim sTitolo As String = If(bSimulazione, "SIMULAZIONE ", "").ToString & "GENERAZIONE FATTURE E ARCHIVIAZIONE IN BUSINESSFILE"
      Dim nTot As Integer = 0
      Dim nIdxOK As Integer = 0
      Dim nIdxKO As Integer = 0

      ' Opens the log that ChiudiFileLog closes in the Finally block, on normal exit or after an
      ' exception.
      CType(oCleCofe, CLE__BASN).LogStart("BNQQCOFE_Archiviazione", sTitolo, False)

      For i = 0 To drDoc.Length - 1

        ' The label is updated before a document is processed, so the counts cover earlier
        ' documents only. Example: third of five, after one success and one failure, shows
        ' "Elaborazione 3 di 5 - Riuscite: 1 - Fallite: 1".
        lblStatoAzione.Text = String.Format("Elaborazione {0} di {1} - Riuscite: {2} - Fallite: {3}", i + 1, drDoc.Length, nIdxOK, nIdxKO)

        ' A failed prima nota pre-check counts as a failure, and generation is skipped for that
        ' document.
        If Not oCleCofe.CheckPrinotBeforeGeneraFE(bSimulazione, DittaCorrente, drDoc(i), True) Then
          nIdxKO += 1
          Continue For
        End If

        ' ret is filled by the call and decides which counter is incremented.
        oCleCofe.GenerazioneFatturaElettronica(bSimulazione, False, drDoc(i), ret)
        If ret Then
          nIdxOK += 1

        Else
          nIdxKO += 1
        End If

      Next

      ' Final update after the loop, so the label shows totals with both position values equal to
      ' the document count.
      lblStatoAzione.Text = String.Format("Elaborazione {0} di {1} - Riuscite: {2} - Fallite: {3}", drDoc.Length, drDoc.Length, nIdxOK, nIdxKO)
      ' Marks the current row values of the shared TESTA table as unchanged before the console is
      ' reopened.
      oCleCofe.dsShared.Tables(TESTA).AcceptChanges()

      ApriConsole()

      If Not oCleCofe.bFatturazioneSemplificata Then oApp.MsgBoxInfo("Operazione completata")
      Return True

    Catch ex As System.Exception
      CLN__STD.GestErr(ex, Me, "")
    Finally

      oCleCofe.ChiudiFileLog()
      Me.Cursor = Cursors.Default
    End Try

  End Function

  ''' <summary>
  ''' Signs documents in state IMP or ARC. The signing-device login comes after the selection check
  ''' and before the wait cursor is set, so a refused login ends the action with the normal cursor.
  ''' </summary>
  Public Overridable Function FirmaDocumenti() As Boolean

    Dim drDoc() As DataRow = Nothing
    Try

      If Not ValidazioniPreAzioni() Then Return False

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''

      drDoc = dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND (xx_stato=" & CLN__STD.CStrSQL("IMP") & " OR xx_stato=" & CLN__STD.CStrSQL("ARC") & ")")


      If drDoc.Length = 0 Then
        oApp.MsgBoxInfo("Nessun documento selezionato è nello stato di importato o archiviato")
        Return False
      End If
      If Not LoginDispositivoFirma() Then Return False

      Me.Cursor = Cursors.WaitCursor

      oCleCofe.FirmaDocumenti(drDoc)

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''
      ApriConsole()
      oApp.MsgBoxInfo("Operazione completata")
      Return True

    Catch ex As System.Exception
      CLN__STD.GestErr(ex, Me, "")
    Finally
      Me.Cursor = Cursors.Default
    End Try

  End Function

  ''' <summary>
  ''' Deletes every selected row whatever its state, with no confirmation in this method. Sorting
  ''' and deletion are left to CancellazioneDocumenti.
  ''' </summary>
  Public Overridable Function CancellaDocumenti() As Boolean
    Dim drDoc() As DataRow = Nothing

    Try
      Me.Cursor = Cursors.WaitCursor

      If Not ValidazioniPreAzioni() Then Return False

      ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      drDoc = dsCofe.Tables(TESTA).Select("xx_selezionato='S'", "hh_Id_DatiGenerali DESC") '<--- ordino per il campo hh_Id_DatiGenerali per cancellare prima le note di credito e poi le fatture a cui si riferiscono
      If drDoc.Length = 0 Then

        oApp.MsgBoxInfo("Nessun documento selezionato")
        Return False
      End If

      oCleCofe.CancellazioneDocumenti(drDoc)

      '''''''''''''''''''''''''''''''''''''''''''''''''''''
      ApriConsole()
      oApp.MsgBoxInfo("Operazione completata")

    Catch ex As System.Exception
      CLN__STD.GestErr(ex, Me, "")
    Finally
      Me.Cursor = Cursors.Default
    End Try

  End Function

  ''' <summary>
  ''' Sends to SDI the selected documents in state FIR or ARC. nDocOK is filled by
  ''' oCleCofe.InvioDocumentiASdi and reported in the final message.
  ''' </summary>
  Public Overridable Function InvioDocumentiASdi() As Boolean
    Dim drDoc() As DataRow = Nothing
    Dim nDocOK As Integer = 0

    Try
      Me.Cursor = Cursors.WaitCursor

      If Not ValidazioniPreAzioni() Then Return False

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

      drDoc = dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND ( xx_stato=" & CLN__STD.CStrSQL("FIR") & " or xx_stato=" & CLN__STD.CStrSQL("ARC") & ")")

      If drDoc.Length = 0 Then
        oApp.MsgBoxInfo("Nessun documento selezionato.")
        Return False
      End If

      Dim bAnomalie As Boolean = False
      ' CheckDocumenti is called with the action code "INV" and sets bAnomalie. Its result only
      ' decides whether a confirmation is asked; it does not change drDoc.
      CheckDocumenti("INV", bAnomalie)

      ' The default answer is No. Declining stops the send but still returns True, without calling
      ' ApriConsole.
      If bAnomalie AndAlso oApp.MsgBoxInfoYesNo_DefNo("Attenzione : sono state rilevate della anomalie ne documenti selezionati perl'invio." & vbCrLf &
                                                      "Confermi l'invio dei documenti ?") = Windows.Forms.DialogResult.No Then
        oApp.MsgBoxInfo("Azione interrotta dall'operatore")
        Return True
      End If


      oCleCofe.InvioDocumentiASdi(drDoc, nDocOK)

      '''''''''''''''''''''''''''''''
      ApriConsole()
      oApp.MsgBoxInfo("Operazione completata" & vbCrLf & "Inviate " & CStr(nDocOK) & " fatture")

    Catch ex As System.Exception
      CLN__STD.GestErr(ex, Me, "")
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Function

  ''' <summary>
  ''' Reads SDI notifications over a date range chosen in a modal dialog rather than for selected
  ''' rows. For that reason neither ValidazioniPreAzioni nor a row selection is used here.
  ''' </summary>
  Public Overridable Function LeggiNotificheSdi() As Boolean
    Dim oFormSec As FRMPARAMNOTIF = Nothing
    Dim oClePar As New CLE__CLDP

    Try
      oFormSec = CType(NTSNewFormModal("FRMPARAMNOTIF"), FRMPARAMNOTIF)
      oFormSec.InitEntity(oCleCofe)
      oFormSec.Init(oMenu, oClePar, DittaCorrente, Nothing)
      oFormSec.ShowDialog()
      ' bPar1 set by the dialog means confirmed. If it is not set, the method leaves before the
      ' wait cursor and before any read.
      If Not oClePar.bPar1 Then Return False

      Me.Cursor = Cursors.WaitCursor

      ' The two dialog strings are converted to dates and passed with the dialog's second flag.
      oCleCofe.LetturaNotificheDaSdi(CLN__STD.NTSCDate(oClePar.strPar1), CLN__STD.NTSCDate(oClePar.strPar2), oClePar.bPar2)

      ApriConsole()
      oApp.MsgBoxInfo("Operazione completata")

    Catch ex As System.Exception
      CLN__STD.GestErr(ex, Me, "")
    Finally
      ' The dialog is disposed in Finally on every path, including cancellation.
      DisposeFormSecondaria(oFormSec)
      Me.Cursor = Cursors.Default
    End Try

  End Function

  ''' <summary>
  ''' Sends only state ARC documents to the provider. Text returned in sMsg is written to a file and
  ''' shown to the user.
  ''' </summary>
  Public Overridable Function InvioDocumentiProvider() As Boolean
    Dim sTmpFile As String = ""
    Dim drDoc() As DataRow = Nothing
    Dim nDocOK As Integer = 0
    Dim sMsg As String = ""
    Try
      Me.Cursor = Cursors.WaitCursor

      If Not ValidazioniPreAzioni() Then Return False

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

      drDoc = dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND xx_stato=" & CLN__STD.CStrSQL("ARC"))

      If drDoc.Length = 0 Then
        oApp.MsgBoxInfo("Nessun documento selezionato è nello stato di archiviato o firmato")
        Return False
      End If

      Dim bAnomalie As Boolean = False
      CheckDocumenti("INV", bAnomalie)

      If bAnomalie AndAlso oApp.MsgBoxInfoYesNo_DefNo("Attenzione: sono state rilevate della anomalie nei documenti selezionati." & vbCrLf &
                                                      "Confermi l'invio dei documenti?") = Windows.Forms.DialogResult.No Then
        oApp.MsgBoxInfo("Azione interrotta dall'operatore")
        Return True
      End If

      ' The False argument and the output sMsg are passed through. Any report text comes back in
      ' sMsg, and the sent count comes back in nDocOK.
      oCleCofe.InvioDocumentiProvider(drDoc, False, nDocOK, sMsg)

      '''''''''''''''''''''''''''''''
      ApriConsole()
      oApp.MsgBoxInfo("Operazione completata" & vbCrLf & "Inviate " & CStr(nDocOK) & " fatture")

      If sMsg.Trim <> "" Then
        ' The file has a fixed name in oApp.AscDir and WriteAllText overwrites it on each run.
        sTmpFile = IO.Path.Combine(oApp.AscDir, "ExportFattElettrProvider.txt")
        IO.File.WriteAllText(sTmpFile, sMsg)
        ' On SBC the file is shown through IS_ShowFileOnSbc. Otherwise Process.Start opens it with
        ' the program associated with .txt files.
        If oCleCofe.IsSbc Then
          IS_ShowFileOnSbc(sTmpFile)
        Else
          Process.Start(sTmpFile)
        End If
      End If

    Catch ex As System.Exception
      ' Unlike the other actions, errors here go through GestError with the application's error
      ' info and log file.
      CLN__STD.GestError(ex, Me, "", oApp.InfoError, oApp.ErrorLogFile, True)
    Finally
      Me.Cursor = Cursors.Default
    End Try
  End Function

  ''' <summary>
  ''' Sends to DocEasy only archived documents that have no DocEasy state yet.
  ''' </summary>
  Public Overridable Function InvioDocumentiDocEasy() As Boolean
    Dim drDoc() As DataRow = Nothing
    Dim nDocOK As Integer = 0

    Try
      Me.Cursor = Cursors.WaitCursor

      If Not ValidazioniPreAzioni() Then Return False

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

      drDoc = dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND xx_stato=" & CLN__STD.CStrSQL("ARC") & " AND isnull(xx_stato_doceasy,'') = ''")

      ' When nothing qualifies, a second query looks for rows already in state 'DaInviare' just to
      ' explain why, and the method returns False in both cases.
      If drDoc.Length = 0 Then

        drDoc = dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND xx_stato=" & CLN__STD.CStrSQL("ARC") & " AND isnull(xx_stato_doceasy,'') = 'DaInviare'")
        If drDoc.Length > 0 Then
          oApp.MsgBoxInfo("Attenzione! La fattura è stata già acquisita da DocEasy ed è in attesa di essere inviata a SDI")
        End If

        Return False
      End If

      Dim bAnomalie As Boolean = False
      CheckDocumenti("INV", bAnomalie)

      If bAnomalie AndAlso oApp.MsgBoxInfoYesNo_DefNo("Attenzione : sono state rilevate della anomalie ne documenti selezionati perl'invio." & vbCrLf &
                                                      "Confermi l'invio dei documenti?") = Windows.Forms.DialogResult.No Then
        oApp.MsgBoxInfo("Azione interrotta dall'operatore")
        Return True
      End If

      ' nDocOK is filled by the call and reported in the final message.
      oCleCofe.InvioDocumentiDocEasy(drDoc, nDocOK)

      '''''''''''''''''''''''''''''''
      ApriConsole()
      oApp.MsgBoxInfo("Operazione completata" & vbCrLf & "Inviate " & CStr(nDocOK) & " fatture")

    Catch ex As System.Exception
      CLN__STD.GestErr(ex, Me, "")
    Finally
      Me.Cursor = Cursors.Default
    End Try

  End Function

  ''' <summary>
  ''' Refreshes the DocEasy state of selected documents in state ARC. The work is done entirely in
  ''' oCleCofe.LetturaStatoDocEasy.
  ''' </summary>
  Public Overridable Function LetturaStatoDocEasy() As Boolean
    Dim drDoc() As DataRow = Nothing

    Try
      Me.Cursor = Cursors.WaitCursor

      If Not ValidazioniPreAzioni() Then Return False

      ''''''''''''''''''''''''''

      drDoc = dsCofe.Tables(TESTA).Select("xx_selezionato='S' AND xx_stato=" & CLN__STD.CStrSQL("ARC"))


      If drDoc.Length = 0 Then
        oApp.MsgBoxInfo("Nessun documento selezionato è nello stato di archiviato o firmato")
        Return False
      End If

      oCleCofe.LetturaStatoDocEasy(drDoc)

      '''''''''''''''''''''''''''
      ApriConsole()
      oApp.MsgBoxInfo("Operazione completata")

    Catch ex As System.Exception
      CLN__STD.GestErr(ex, Me, "")
    Finally
      Me.Cursor = Cursors.Default
    End Try

  End Function

#End Region


#Region " AggiornamentoDati "

  ''' <summary>
  ''' Refreshes invoice data for the selected rows using options from a modal dialog. The selection
  ''' check comes first, so the dialog opens only when at least one row is selected.
  ''' </summary>
  Public Overridable Function AggiornamentoDati() As Boolean
    Dim oFormSec As FRMRIELAB = Nothing
    Dim oClePar As New CLE__CLDP
    Dim drDoc() As DataRow = Nothing

    Try

      If Not ValidazioniPreAzioni() Then Return False

      ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      drDoc = dsCofe.Tables(TESTA).Select("xx_selezionato='S'")
      If drDoc.Length = 0 Then
        oApp.MsgBoxInfo("Nessun documento selezionato")
        Return False
      End If

      ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

      oFormSec = CType(NTSNewFormModal("FRMRIELAB"), FRMRIELAB)
      oFormSec.InitEntity(oCleCofe)
      oFormSec.Init(oMenu, oClePar, DittaCorrente, Nothing)
      oFormSec.ShowDialog()

      ' bPar5 acts as the dialog's confirmation flag; without it nothing is updated.
      If Not oClePar.bPar5 Then Return False

      Me.Cursor = Cursors.WaitCursor

      ' This is the same update used during regeneration, but here the two flags come from the
      ' dialog instead of being fixed to True.
      oCleCofe.AggiornaDatiFatture(oClePar.bPar1, oClePar.bPar2, drDoc)

      '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
      ApriConsole()

      oApp.MsgBoxInfo("Operazione completata")

    Catch ex As System.Exception
      CLN__STD.GestErr(ex, Me, "")
    Finally
      ' The dialog is disposed even on the early returns after it was created.
      DisposeFormSecondaria(oFormSec)
      Me.Cursor = Cursors.Default
    End Try

  End Function

#End Region


End Class

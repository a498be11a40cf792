' Validates and reacts to edits on the document header table and its attachments, saves changed
' rows, and passes electronic-invoice work to a separately loaded business-file component. Column
' edits pass through BeforeColUpdate_ handlers, which can veto a value by putting the current row
' value back into ProposedValue. AfterColUpdate then notifies the grid and dispatches by
' reflection to a public AfterColUpdate_<column> method. Saving goes through oCldCofe, and rows
' linked to a business file also push fields to its console. The business-file wrappers and
' DatiAllegati_AddNewFile need _ocleBusF, which IstanziaObjInterfacciaBF loads once and reuses.
Imports SytaVan.CLN__STD

Partial Public Class CLEQQCOFE 
  Inherits CLE__BASE

#Region "Dichiarazioni"

#End Region

#Region "Funzioni di gestione tabelle"


#End Region

#Region "Detail"

#End Region

#Region "Eventi su colonne di ET alla modifica (before)"

  ''' <summary>
  ''' A document can be ticked only when its stamp amount is not -1, which these checks treat as "no
  ''' stamp set". Any other proposed value, including "N", passes through unchanged.
  ''' </summary>
  Public Overridable Sub BeforeColUpdate_xx_selezionato(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      If NTSCStr(e.ProposedValue) = "S" Then
        If NTSCDec(e.Row("hh_xxbollo")) = -1 Then
          e.ProposedValue = "N"
          Me.ThrowRemoteEvent(New NTSEventArgs("", "Non è possibile selezionare un documento per cui non è stato impostato il bollo!"))
          Exit Sub
        End If
      End If
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Sub

  ''' <summary>
  ''' Checks run in order: reject -1 or 0, then, only if the number really changes, the TD16 lock,
  ''' the maximum numerator, the existing-number clash and finally a user confirmation. Each
  ''' rejection puts the row's current number back into ProposedValue, so the column keeps its old
  ''' value.
  ''' </summary>
  Public Overridable Sub BeforeColUpdate_hh_numdoc(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      If NTSCInt(e.ProposedValue) = -1 Or NTSCInt(e.ProposedValue) = 0 Then
        e.ProposedValue = e.Row("hh_numdoc")
        Me.ThrowRemoteEvent(New NTSEventArgs("", "Selezionare un numero documento valido"))
        Exit Sub
      End If

      If NTSCInt(e.ProposedValue) <> NTSCInt(e.Row("hh_numdoc")) Then
        ' A TD16 document that already has a business-file id has its XML generated and archived,
        ' so its number is frozen.
        If NTSCStr(e.Row("hh_tipodocpn")).Trim.ToUpper = "TD16" AndAlso NTSCInt(e.Row("hh_Id_BusinessFile")) <> 0 Then
          e.ProposedValue = e.Row("hh_numdoc")
          Me.ThrowRemoteEvent(New NTSEventArgs("", "Non è possibile modificare il numero documento perchè generato xml e archiviato"))
          Exit Sub
        End If


        Dim nMaxNum As Integer = 0
        ' The limit applies only when the data layer reports a maximum. With nMaxNum = 120, a
        ' proposed 120 is rejected and 119 goes on to the existence check.
        If oCldCofe.VerificaNumeroDocumentoMax(strDittaCorrente,
                                            NTSCStr(e.Row("hh_tipodocpn")),
                                            NTSCStr(e.Row("hh_serie")),
                                            NTSCInt(e.Row("hh_anno")),
                                            nMaxNum) = True Then
          If NTSCInt(e.ProposedValue) >= nMaxNum Then
            e.ProposedValue = e.Row("hh_numdoc")
            Me.ThrowRemoteEvent(New NTSEventArgs("", "Il numero documento deve essere minore del massimo numeratore"))
            Exit Sub
          End If
        End If

        'verifica esistenza numeratore
        If oCldCofe.VerificaEsistenzaNumeroDocumento(strDittaCorrente,
                                                    NTSCStr(e.Row("hh_tipodocpn")),
                                                    NTSCStr(e.Row("hh_serie")),
                                                    NTSCInt(e.Row("hh_anno")),
                                                    NTSCInt(e.ProposedValue)) = True Then
          ' The message shows the clashing number/series/year and type, then the old number is
          ' restored.
          Me.ThrowRemoteEvent(New NTSEventArgs("",
                                               String.Format("Il numero documento inserito non può essere assegnato. Documento già esistente {0}/{1}/{2} tipo {3}.",
                                                             NTSCInt(e.ProposedValue),
                                                             NTSCStr(e.Row("hh_serie")),
                                                             NTSCInt(e.Row("hh_anno")),
                                                             NTSCStr(e.Row("hh_tipodocpn")))))
          e.ProposedValue = e.Row("hh_numdoc")
          Exit Sub
        End If

        ' Answering No silently keeps the old number; Yes lets the proposed value through.
        If oApp.MsgBoxInfoYesNo_DefYes("Procedo con la modifica del numero documento?") = Windows.Forms.DialogResult.No Then
          e.ProposedValue = e.Row("hh_numdoc")
        End If
      End If

    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Sub

#End Region

#Region "Eventi sulle colonne di ET dopo modifica (after)"

  ''' <summary>
  ''' Runs after every column change on the header table and skips all work while the form is
  ''' unloading or validation is switched off.
  ''' </summary>
  Public Overrides Sub AfterColUpdate(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      Dim enGriAgg As NTSEventArgs

      If bInUnload = True Then
        Exit Sub
      End If

      If bNonValidare Then
        Exit Sub
      End If

      ' strPrevCelValue holds upper-case column names, each followed by ";". A listed column is
      ' consumed once and its after-handling is skipped. For example, "HH_NUMDOC;XX_STATO;" with
      ' column hh_numdoc leaves "XX_STATO;" and exits.
      If strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";") > -1 Then
        strPrevCelValue = strPrevCelValue.Remove(strPrevCelValue.IndexOf(e.Column.ColumnName.ToUpper & ";"), e.Column.ColumnName.ToUpper.Length + 1)
        Exit Sub
      End If

      ' The grid is told which table and column changed, as "table§column", before any
      ' column-specific logic runs.
      enGriAgg = New NTSEventArgs("GRIAGG", e.Column.Table.TableName & "§" & e.Column.ColumnName)
      Me.ThrowRemoteEvent(enGriAgg)

      'nelle righe detail, il parametro bEndEdit è per default TRUE
      If bEndEditET = True Then
        e.Row.EndEdit()
        e.Row.EndEdit()
      End If

      ' Dispatch is by name: a change to hh_contopn invokes AfterColUpdate_hh_contopn if such a
      ' public method exists. GetMethod is case-sensitive, so handlers must use the lower-case
      ' column name.
      Dim strMeth As String = "AfterColUpdate_" & e.Column.ColumnName.ToLower
      Dim method As System.Reflection.MethodInfo = Me.GetType.GetMethod(strMeth)
      If Not method Is Nothing Then
        method.Invoke(Me, New Object() {sender, e})
      End If
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Sub


  ''' <summary>
  ''' While bCambioStatoAutomatico is set, state changes made by code bypass CambioStato. Otherwise
  ''' a refused transition keeps the current xx_stato.
  ''' </summary>
  Public Overridable Sub BeforeColUpdate_xx_stato(ByVal sender As Object, ByVal e As System.Data.DataColumnChangeEventArgs)
    Try
      If bCambioStatoAutomatico = False Then
        If CambioStato(e.Row, NTSCStr(e.ProposedValue)) = False Then
          e.ProposedValue = e.Row("xx_stato")
        End If
      End If
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Sub

#End Region

#Region "Gestione eventi interni"

  ''' <summary>
  ''' Only for TD17 and TD19 documents: the supplier's VAT subject type is copied from ANAGRA. Types
  ''' "E" and "R" make attachments mandatory ("S"), and any other type makes them optional ("N").
  ''' </summary>
  Public Overridable Function AfterColUpdate_hh_contopn(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Try
      Dim s As String = ""
      Dim dtAnagra As New DataTable

      If NTSCStr(e.Row("hh_tipodocpn")).Trim.ToUpper = "TD17" Or NTSCStr(e.Row("hh_tipodocpn")).Trim.ToUpper = "TD19" Then    'ANOMALIA XML
        If oCldCofe.ValCodiceDb(e.Row("hh_contopn").ToString, strDittaCorrente, "ANAGRA", "N", s, dtAnagra, "", "", "") Then
          If Not dtAnagra Is Nothing And dtAnagra.Rows.Count > 0 Then
            e.Row("xx_tipo_sogg_iva") = dtAnagra.Rows(0).Item("an_tpsogiva").ToString.ToUpper

            If dtAnagra.Rows(0).Item("an_tpsogiva").ToString.ToUpper = "E" Or dtAnagra.Rows(0).Item("an_tpsogiva").ToString.ToUpper = "R" Then
              e.Row("xxallegati_obbligatorio") = "S"
            Else
              e.Row("xxallegati_obbligatorio") = "N"
            End If

          End If
        End If
      End If

    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Function


  ''' <summary>
  ''' A code not found in ANAGRA is refused: ProposedValue takes the row's hh_xxconto and the
  ''' function returns False. A valid code fills xx_desc_contopn with the description returned by
  ''' the lookup. An exception also yields False.
  ''' </summary>
  Public Overridable Function BeforeColUpdate_hh_contopn(ByVal sender As Object, ByVal e As DataColumnChangeEventArgs) As Boolean
    Dim strDescrizione As String = ""
    Dim dtAnagra As New DataTable

    Try
      If oCldCofe.ValCodiceDb(e.ProposedValue.ToString, strDittaCorrente, "ANAGRA", "N", strDescrizione, dtAnagra, "", "", "") = False Then
        e.ProposedValue = e.Row("hh_xxconto")
        Me.ThrowRemoteEvent(New NTSEventArgs("", "Codice non trovato In anagrafica fornitori"))
        Return False
      Else
        e.Row("xx_desc_contopn") = strDescrizione
      End If

      Return True

    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Function
#End Region

#Region "Utilita varie"


  ''' <summary>
  ''' Returns True only when the registration's account matches the company parameter
  ''' ContoClienteDitta and both are non-zero. For example, parameter 401 and account 401 give True,
  ''' while a missing parameter leaves 0 and gives False. A failed lookup or an exception also gives
  ''' False.
  ''' </summary>
  Public Overridable Function IscontoPnEditabile(ByVal datareg As String, ByVal numreg As Integer) As Boolean
    Dim contoFornitore As Integer
    Try
      Dim hh_valore As String = ""
      Dim strlavoro As String = ""
      Dim errore As String = ""
      Dim nContoCliente As Integer = 0
      If GetParamFE(strDittaCorrente, 0, "ContoClienteDitta", hh_valore, strlavoro, errore) Then
        nContoCliente = NTSCInt(hh_valore)
      End If

      If Me.oCldCofe.GetContoPrimanota(strDittaCorrente, datareg, numreg, contoFornitore) = True Then
        If contoFornitore = nContoCliente And nContoCliente <> 0 And contoFornitore <> 0 Then
          Return True
        Else
          Return False
        End If
      End If

      Return False
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Function


  ''' <summary>
  ''' Sets the stamp amount either on all 'D' rows in state statoRiga whose amount differs, or on
  ''' the single row with idDatiGenerali. It saves each changed row and regenerates archived ones.
  ''' Any failure returns False: an exception goes to GestErr, and the final AcceptChanges is
  ''' skipped.
  ''' </summary>
  Public Overridable Function SetBollo(ByVal impostaTutti As Boolean, ByVal idDatiGenerali As Integer, ByVal statoRiga As String, importoBollo As Decimal) As Boolean
    Dim drArray() As DataRow = Nothing
    Dim drArraySelect() As DataRow
    Dim bPresaVisione As Boolean = False

    Try
      'inizializzo la selezione a N
      drArraySelect = dsShared.Tables(TESTA).Select("xx_selezionato='S'")
      For Each r As DataRow In drArraySelect
        If NTSCStr(r("xx_selezionato")) <> "N" Then
          r("xx_selezionato") = "N"
        End If
      Next

      drArraySelect = Nothing

      If impostaTutti Then
        drArray = dsShared.Tables(TESTA).Select("hh_bolloindoc = 'D' and xx_stato=" & CStrSQL(statoRiga) & " and hh_xxbollo <> " & CDblSQL(importoBollo))
      Else
        drArray = dsShared.Tables(TESTA).Select("hh_id_datigenerali=" & idDatiGenerali.ToString)
      End If


      If Not drArray Is Nothing Then
        For Each r As DataRow In drArray
          ' The single-id branch may select a row that already has this amount, so rows with equal
          ' stamps are left untouched and not saved.
          If NTSCDec(r.Item("hh_xxbollo")) <> importoBollo Then
            r.Item("hh_xxbollo") = importoBollo
            ' Only archived rows are marked for regeneration, because their stored XML no longer
            ' matches the new stamp.
            If NTSCStr(r.Item("xx_stato")) = NTSCStr(STATO_ARCHIVIATO_COD) Then
              r.Item("xx_selezionato") = "S"
            End If
            ' A stamp that could not be saved stops here: no regeneration, and the row stays
            ' pending, so the grid's new value is saved by the next Salva.
            If Not SalvaDatiRigaBusiness(r) Then Return False
          End If
        Next

        ' Reselects the rows marked above, which are then regenerated together in one call.
        drArray = dsShared.Tables(TESTA).Select("xx_selezionato='S' and xx_stato = " & CStrSQL(STATO_ARCHIVIATO_COD))

        If drArray.Length > 0 Then
          bPresaVisione = True

          Me.GenerazioneFatturaElettronica(False, False, drArray)

          ' Clears the marks so that a later selection starts empty.
          For Each r As DataRow In drArray
            If NTSCStr(r("xx_selezionato")) <> "N" Then
              r("xx_selezionato") = "N"
            End If
          Next
          oApp.MsgBoxInfo("Operazione completata!")
        End If
      End If

      ' Clears the pending state of every row once all changed rows have been saved.
      dsShared.Tables(TESTA).AcceptChanges()
      Return True

    Catch Err As Exception
      GestErr(Err, Me, "")
    Finally
      ' The log is closed only when regeneration was attempted, and also when it threw.
      If bPresaVisione Then
        Me.ChiudiFileLog()
      End If
    End Try
  End Function


#End Region

#Region "Gestione BusinessFile"

  ''' <summary>
  ''' Returns True on deletion. Any exception is swallowed, and the function then returns its
  ''' default, False.
  ''' </summary>
  Public Overridable Function CancellaFile(ByVal pathFile As String) As Boolean
    Try

      System.IO.File.Delete(pathFile)
      Return True

    Catch ex As Exception
    End Try
  End Function


  ''' <summary>
  ''' Loads the business-file component once. Later calls return True at once while _ocleBusF is
  ''' set.
  ''' </summary>
  Public Overridable Function IstanziaObjInterfacciaBF() As Boolean
    Dim strErrore As String = ""
    Dim oTmp As Object = Nothing

    If _ocleBusF IsNot Nothing Then
      Return True
    End If
    'serve per risolvere dll non in cui il nome contiene il punto per esempio   BNGES04.05._BEGES04.vb
    AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf CLEHHBUSF.ResolveEventHandler
    ' When the library cannot be loaded, bBusinessFileNonTrovato records it and the function
    ' returns False.
    If NTSIstanziaDll(oApp.ServerDir, oApp.NetDir, "***", "BEHHBUSF", oTmp, strErrore, False, "", "") = False Then
      bBusinessFileNonTrovato = True
      Return False
    Else
      'istanziato, inizializza
      _ocleBusF = CType(oTmp, CLEHHBUSF)
      ' Removing before adding keeps exactly one subscription to the component's events.
      RemoveHandler _ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
      AddHandler _ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
      ' On a failed Init the object is detached and cleared, so the next call tries loading again.
      If Me._ocleBusF.Init(Me.oApp, Me.oScript, Me.oCleComm, "", False, "", "") = False Then
        RemoveHandler _ocleBusF.RemoteEvent, AddressOf GestioneEccezioniBF
        _ocleBusF = Nothing
        Return False
      End If
      _ocleBusF.Entity = Me
    End If

    Return True
  End Function

  ''' <summary>
  ''' Answers yes/no prompts from the business-file component through a dialog, passing "YES" or
  ''' "NO" back through RetValue on the ByRef argument. The "IstanziaIntegrBF|" event is ignored,
  ''' and every other event is passed on to this entity's listeners.
  ''' </summary>
  Public Overridable Sub GestioneEccezioniBF(ByVal sender As Object, ByRef e As NTSEventArgs)
    Select Case e.TipoEvento
      Case "MSG_NOYES", "MSG_YESNO"
        If oApp.MsgBoxInfoYesNo_DefYes(e.Message) = Windows.Forms.DialogResult.Yes Then
          e.RetValue = "YES"
        Else
          e.RetValue = "NO"
        End If

      Case "IstanziaIntegrBF|"
        Exit Sub

      Case Else
        Me.ThrowRemoteEvent(e)

    End Select
  End Sub

  ''' <summary>
  ''' This and the following wrappers return the component's result. On an exception they put its
  ''' text into strErrori and return False by default.
  ''' </summary>
  Public Overridable Function CancellazioneFatturaInBf(ByVal idConsoleFattElettrBF As Integer, ByRef strErrori As String) As Boolean
    Try

      If Me.ObjBusf.FattElettr_FatturaElettronicaCancella(strDittaCorrente,
                                                        idConsoleFattElettrBF,
                                                        strErrori) = False Then
        Return False
      End If

      Return True

    Catch ex As Exception
      strErrori = ex.ToString
    End Try
  End Function

  Public Overridable Function SimulazioneGenerazioneFatturaElettronica(ByVal dati As FattElettrScambio.FatturaElettronicaType,
                                                                        ByRef fatturaXmlGenerata As String,
                                                                        ByRef strErrori As String) As Boolean
    Try

      If Me.ObjBusf.FattElettr_SimulazioneGenerazioneFatturaElettronica(strDittaCorrente,
                                                                        dati,
                                                                        fatturaXmlGenerata,
                                                                        strErrori) = False Then
        Return False
      End If
      Return True

    Catch ex As Exception
      strErrori = ex.ToString
    End Try
  End Function

  ''' <summary>
  ''' Document-based generation: the invoice is identified by type, year, series and number. A
  ''' non-zero idBusinessFileFattDaRigenerare marks an existing file to regenerate.
  ''' </summary>
  Public Overridable Function GeneraArchiviaInBF(ByVal dittaBus As String,
                                                 ByVal dati As FattElettrScambio.FatturaElettronicaType,
                                                 ByVal tipork As String,
                                                 ByVal anno As Integer,
                                                 ByVal serie As String,
                                                 ByVal numdoc As Integer,
                                                 ByVal idBusinessFileFattDaRigenerare As Integer,
                                                 ByRef bCancellazioneEffettuata As Boolean,
                                                 ByRef fatturaXmlGenerata As String,
                                                 ByRef idConsoleFattElettrBF As Integer,
                                                 ByRef strErrori As String) As Boolean
    Try
      If Me.ObjBusf.FattElettr_GenerazioneFatturaElettronica(dittaBus,
                                                             dati,
                                                             tipork,
                                                             anno,
                                                             serie,
                                                             numdoc,
                                                             idBusinessFileFattDaRigenerare,
                                                             bCancellazioneEffettuata,
                                                             fatturaXmlGenerata,
                                                             idConsoleFattElettrBF,
                                                             strErrori) = False Then
        Return False
      End If
      Return True

    Catch ex As Exception
      strErrori = ex.ToString
    End Try
  End Function

  ''' <summary>
  ''' Same as GeneraArchiviaInBF, but the invoice is identified by registration date, number and
  ''' causal code instead of document numbering.
  ''' </summary>
  Public Overridable Function GeneraArchiviaInBF_PrimaNota(ByVal dittaBus As String,
                                 ByVal dati As FattElettrScambio.FatturaElettronicaType,
                                 ByVal datreg As Date,
                                 ByVal numreg As Integer,
                                 ByVal iCodiceCausale As Short,
                                 ByVal idBusinessFileFattDaRigenerare As Integer,
                                 ByRef bCancellazioneEffettuata As Boolean,
                                 ByRef fatturaXmlGenerata As String,
                                 ByRef idConsoleFattElettrBF As Integer,
                                 ByRef strErrori As String) As Boolean
    Try
      If Me.ObjBusf.FattElettr_GenerazioneFatturaElettronica_PrimaNota(dittaBus,
                                                             dati,
                                                             datreg,
                                                             numreg,
                                                             iCodiceCausale,
                                                             idBusinessFileFattDaRigenerare,
                                                             bCancellazioneEffettuata,
                                                             fatturaXmlGenerata,
                                                             idConsoleFattElettrBF,
                                                             strErrori) = False Then
        Return False
      End If
      Return True

    Catch ex As Exception
      strErrori = ex.ToString
    End Try
  End Function

#End Region

#Region "Salvataggio delle righe"

  ''' <summary>
  ''' Saves only added or modified header rows. An empty dataset or no pending rows counts as
  ''' success.
  ''' </summary>
  Public Overridable Function SalvaRiga() As Boolean
    Try
      Dim dr() As DataRow

      If dsShared Is Nothing OrElse dsShared.Tables.Count = 0 Then
        Return True
      End If

      dr = dsShared.Tables(TESTA).Select(Nothing, Nothing, DataViewRowState.Added Or DataViewRowState.ModifiedCurrent)
      If dr.Length = 0 Then
        Return True
      End If

      Dim bTuttiSalvati As Boolean = True
      For Each r As DataRow In dr
        ' Each saved row is accepted at once. A failed row stays pending, so a later call retries
        ' it while already-saved rows are not sent again.
        If SalvaRigaSpecifica(r) = True Then
          r.AcceptChanges()
        Else
          bTuttiSalvati = False
        End If
      Next

      If bTuttiSalvati = False Then
        Return False
      End If

      ' This runs only when every row was saved, so afterwards no row is reported as pending.
      dsShared.Tables(TESTA).AcceptChanges()
      Return True

    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try


  End Function

  ''' <summary>
  ''' A null row is treated as saved. After the data-layer save, rows linked to a business file also
  ''' send notes, registration number and date to its console. Any false result or exception returns
  ''' False.
  ''' </summary>
  Public Overridable Function SalvaRigaSpecifica(ByVal drRiga As DataRow) As Boolean
    Try
      If drRiga Is Nothing Then
        Return True
      End If

      If SalvaDatiRigaBusiness(drRiga) = False Then
        Return False
      End If

      If NTSCInt(drRiga("hh_Id_BusinessFile")) <> 0 Then
        Dim dataRegi As Date = Date.MinValue
        ' Comparing a string with Nothing in VB tests for an empty string, so a missing date goes
        ' out as Date.MinValue.
        If drRiga("dataregistrazione").ToString <> Nothing Then
          dataRegi = NTSCDate(drRiga("dataregistrazione"))
        End If

        If Me.ObjBusf.FattElettr_Console_UpdateCampiBf(NTSCStr(drRiga("codditt")),
                                                       NTSCInt(drRiga("hh_Id_BusinessFile")),
                                                       NTSCStr(drRiga("hh_note_descr")),
                                                       NTSCInt(drRiga("numeroregistrazione")),
                                                       dataRegi) = False Then
          Return False
        End If
      End If
      Return True

    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Function

  Public Overridable Function SalvaDatiRigaBusiness(ByVal drRiga As DataRow) As Boolean
    Try
      'serve come segnalazione per cldcofe e fa salvare a quest'ultimo... non c'è salvataggio qui!!!
      Return oCldCofe.SalvaDatiRigaBusiness(drRiga)
    Catch Err As Exception
      GestErr(Err, Me, "")
    End Try
  End Function

#End Region

#Region "Gestione allegati"

  ''' <summary>
  ''' Detaches the handlers from the old attachments table before replacing the dataset, so events
  ''' from the discarded table no longer reach this class. Handlers are attached only after the data
  ''' layer fills the new dataset.
  ''' </summary>
  Public Overridable Function DatiAllegati_Apri() As Boolean
    Try
      If Not Me.dsDatiAllegati Is Nothing AndAlso dsDatiAllegati.Tables.Contains(TABELLA_DATI_ALLEGATI) Then
        RemoveHandler dsDatiAllegati.Tables(TABELLA_DATI_ALLEGATI).ColumnChanging, AddressOf BeforeColUpdate_DatiAllegati
        RemoveHandler dsDatiAllegati.Tables(TABELLA_DATI_ALLEGATI).ColumnChanged, AddressOf AfterColUpdate_DatiAllegati
      End If
      dsDatiAllegati = New DataSet
      If oCldCofe.DatiAllegati_Apri(idBusRifPerInsCig, dsDatiAllegati) = False Then
        Return False
      End If
      AddHandler dsDatiAllegati.Tables(TABELLA_DATI_ALLEGATI).ColumnChanging, AddressOf BeforeColUpdate_DatiAllegati
      AddHandler dsDatiAllegati.Tables(TABELLA_DATI_ALLEGATI).ColumnChanged, AddressOf AfterColUpdate_DatiAllegati
      Return True
    Catch Err As Exception
      ' GestErrorCallThrow decides whether the formatted error is thrown to the caller or raised
      ' as a remote event. In the second case the function returns False.
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
      Else
        Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function
  ''' <summary>
  ''' Uses _ocleBusF directly, so the business-file component must already be loaded, for example by
  ''' IstanziaObjInterfacciaBF.
  ''' </summary>
  Public Overridable Function DatiAllegati_AddNewFile(ByVal pathfile As String, ByVal stream() As Byte) As Boolean
    'se documento da prima nota (IstanziaIntegrBF) devo inviare anche i dati per fare lo storage della prima nota
    Dim dataReg As Date
    Dim numReg As Integer
    Dim idConsoleStorageBF As Integer = 0
    Dim idStorageBF As Integer = 0
    Dim linkStorageBF As String = ""
    Dim errLinkPN As String = ""
    Dim archiviatoPn As String = "N"
    Try
      If oCldCofe.GetDatiPrimaNotaAutofattura(idBusRifPerInsCig, dataReg, numReg) = False Then
        Return False
      End If

      ' Only documents tied to a registration (numReg > 0) are also archived against the
      ' accounting entry.
      If numReg > 0 Then
        Me._ocleBusF.PrimaNota_ArchiviazioneManuale(strDittaCorrente, dataReg, numReg, pathfile, idConsoleStorageBF, idStorageBF, linkStorageBF, errLinkPN)
        ' If any of the three storage results is missing, all three are reset and archiviatoPn
        ' stays "N". The attachment is then saved without a storage link.
        If idStorageBF = 0 Or idConsoleStorageBF = 0 Or linkStorageBF = "" Then
          linkStorageBF = ""
          idConsoleStorageBF = 0
          idStorageBF = 0
        Else
          archiviatoPn = "S"
        End If
      End If

      If oCldCofe.DatiAllegati_AddNewFile(idBusRifPerInsCig, pathfile, stream, idConsoleStorageBF, idStorageBF, linkStorageBF, archiviatoPn) = False Then
        Return False
      End If
      Return True
    Catch Err As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
      Else
        Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function

  ''' <summary>
  ''' Only rows flagged Manuale or DaPrimaNota = "S" (trimmed, any case) may be changed. Others
  ''' raise a message and return False.
  ''' </summary>
  Public Overridable Function DatiAllegati_TestPreSalva(ByVal dtrT As DataRow, ByVal bDelete As Boolean) As Boolean
    Dim bTestConDaPn As Boolean
    Try
      bTestConDaPn = False

      If NTSCStr(dtrT("Manuale")).Trim.ToUpper = "S" Then
        bTestConDaPn = True
      End If
      If NTSCStr(dtrT("DaPrimaNota")).Trim.ToUpper = "S" Then
        bTestConDaPn = True
      End If

      If bTestConDaPn = False Then
        Me.ThrowRemoteEvent(New NTSEventArgs("", "E' possibile modificare solo i documenti inseriti manualmente."))
        Return False
      End If

      Return True
    Catch Err As Exception
      If GestErrorCallThrow() Then
        Throw New NTSException(GestError(Err, Me, "", oApp.InfoError, "", False))
      Else
        Me.ThrowRemoteEvent(New NTSEventArgs("", GestError(Err, Me, "", oApp.InfoError, "", False)))
      End If
    End Try
  End Function
#End Region

End Class

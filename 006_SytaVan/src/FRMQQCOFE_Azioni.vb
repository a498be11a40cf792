' Keeps the controls of a document grid in step with the focused row and runs the actions chosen
' on those documents. When focus moves, SetStatoRiga reads the current DataRow and enables or
' disables editors and toolbar items from its state, document type and registration fields. Before
' a row update, Salva writes the row through oCleCofe.SalvaRiga, and a failure keeps the grid on
' that row. EseguiAzioni first saves, then asks oCleCofe.TestPreAzione for the action list, shows
' FRMAZIONI with a shared CLE__CLDP object, and runs the routine that matches the returned code.
' Every handler sends exceptions to CLN__STD.GestErr and resets the cursor in Finally.
Imports DevExpress.XtraGrid.Views.Grid
Imports System.Data.SqlClient
Imports DevExpress.Utils
Imports System.IO.Compression
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Columns
Imports System.Xml
Imports SytaVan.CLN__STD

Partial Public Class FRMQQCOFE
    Inherits FRM__CHIL

    ''' <summary>
    ''' Called on every focus change, so every control that depends on the row is first reset to a
    ''' default and then re-enabled only where the new row allows it. Otherwise a control left
    ''' enabled by the previous row would stay enabled.
    ''' </summary>
    Public Overridable Sub SetStatoRiga()
        Dim bInviato As Boolean = False

        Try
            Dim drRow As DataRow = Me.grvCofa.NTSGetCurrentDataRow
            If drRow Is Nothing Then Exit Sub

            ' A row counts as sent only when xx_stato, trimmed and upper-cased, is "IMP". For
            ' example, " imp " qualifies but "ARC" does not.
            If NTSCStr(drRow("xx_stato")).Trim.ToUpper = "IMP" Then
                bInviato = True
            End If

            Me.xx_mancata_ricezione.Enabled = False

            Me.hh_contopn.Enabled = False
            Me.hh_contopn.NTSSmartArt = False

            ' On a sent row each control goes to GctlSetVisEnab with False. Otherwise they are
            ' only disabled directly.
            If bInviato = True Then
                Me.GctlSetVisEnab(Me.hh_obbl_Cig, False)
                Me.GctlSetVisEnab(Me.hh_beneficiario, False)
                Me.GctlSetVisEnab(Me.hh_causale, False)
                Me.GctlSetVisEnab(Me.tlbDatiCig, False)
                Me.GctlSetVisEnab(Me.tlbFattCollegate, False)
                Me.GctlSetVisEnab(Me.btnAllegati, False)

                ' With xx_stato "IMP" and xx_tipo_documento "TD20", xx_mancata_ricezione becomes
                ' enabled again after the reset above.
                If NTSCStr(drRow("xx_tipo_documento")).Trim.ToUpper = "TD20" Then
                    Me.xx_mancata_ricezione.Enabled = True
                End If

                ' The account editor is unlocked only for hh_tipodocpn TD16 to TD19 and only when
                ' oCleCofe confirms, from the registration date and number, that the account may
                ' still be edited.
                If NTSCStr(drRow("hh_tipodocpn")).Trim.ToUpper = "TD16" Or NTSCStr(drRow("hh_tipodocpn")).Trim.ToUpper = "TD17" Or NTSCStr(drRow("hh_tipodocpn")).Trim.ToUpper = "TD18" Or NTSCStr(drRow("hh_tipodocpn")).Trim.ToUpper = "TD19" Then
                    If Me.oCleCofe.IscontoPnEditabile(NTSCStr(drRow("hh_datregpn")), NTSCInt(drRow("hh_numregpn"))) = True Then
                        Me.hh_contopn.NTSSmartArt = True
                        Me.hh_contopn.Enabled = True
                    End If
                End If
            Else
                Me.hh_obbl_Cig.Enabled = False
                Me.hh_beneficiario.Enabled = False
                Me.hh_causale.Enabled = False
                Me.tlbDatiCig.Enabled = False
                Me.tlbFattCollegate.Enabled = False
                Me.btnAllegati.Enabled = False
            End If

            ' xx_stato is compared here exactly as stored. Whatever the state, hh_xxbollo ends up
            ' disabled. Only the "D" case on an IMP or ARC row also passes it through
            ' GctlSetVisEnab.
            If NTSCStr(drRow("xx_stato")) = "IMP" OrElse NTSCStr(drRow("xx_stato")) = "ARC" Then
                If NTSCStr(drRow("hh_bolloindoc")) = "S" Then
                    Me.hh_xxbollo.Enabled = False
                ElseIf NTSCStr(drRow("hh_bolloindoc")) = "D" Then
                    Me.GctlSetVisEnab(Me.hh_xxbollo, False)
                Else
                    Me.hh_xxbollo.Enabled = False
                End If
            Else
                Me.hh_xxbollo.Enabled = False
            End If
            Me.hh_numdoc.Enabled = False

            Me.btnAllegati.Enabled = False
            ' The same TD16 to TD19 rule is checked twice: once on hh_tipodocpn, where it also
            ' reads the free numbering parameter, and again on xx_tipo_documento. Both apply only
            ' when hh_Id_BusinessFile is 0.
            If (NTSCStr(drRow("hh_tipodocpn")).Trim.ToUpper = "TD16" Or NTSCStr(drRow("hh_tipodocpn")).Trim.ToUpper = "TD17" Or NTSCStr(drRow("hh_tipodocpn")).Trim.ToUpper = "TD18" Or NTSCStr(drRow("hh_tipodocpn")).Trim.ToUpper = "TD19") AndAlso (NTSCInt(drRow("hh_Id_BusinessFile")) = 0) Then
                Me.GctlSetVisEnab(Me.btnAllegati, False)

                Dim strNumLib As String = ""
                Dim strNumLib_ATT As String = ""
                Dim strNumLib_Disab As String = ""

                ' GetParamFE fills strNumLib by reference. The comparison lower-cases both sides,
                ' so "S" or "s" (after trimming) sends hh_numdoc through GctlSetVisEnab.
                If Me.oCleCofe.GetParamFE(Me.DittaCorrente, 0, "NumeratoreLiberoPN", strNumLib, strNumLib_ATT, strNumLib_Disab) AndAlso strNumLib.Trim.ToLower = "S".ToLower Then
                    Me.GctlSetVisEnab(Me.hh_numdoc, False)
                End If
            End If
            If (NTSCStr(drRow("xx_tipo_documento")).Trim.ToUpper = "TD16" Or NTSCStr(drRow("xx_tipo_documento")).Trim.ToUpper = "TD17" Or NTSCStr(drRow("xx_tipo_documento")).Trim.ToUpper = "TD18" Or NTSCStr(drRow("xx_tipo_documento")).Trim.ToUpper = "TD19") AndAlso (NTSCInt(drRow("hh_Id_BusinessFile")) = 0) Then
                Me.GctlSetVisEnab(Me.btnAllegati, False)
            End If

            ' The buttons start from fixed defaults and the checks below override them: the
            ' supplier button turns on when hh_contopn > 0, and open-document turns off once
            ' hh_numregpn > 0.
            Me.btnApriFornitore.Enabled = False
            Me.tlbApriDoc.Enabled = True

            If NTSCInt(drRow("hh_contopn")) > 0 Then
                Me.btnApriFornitore.Enabled = True
            End If
            If NTSCInt(drRow("hh_contopn")) > 0 Then
                Me.btnApriFornitore.Enabled = True
            End If
            If NTSCInt(drRow("hh_numregpn")) > 0 Then
                Me.tlbApriDoc.Enabled = False
            End If
            ' The NC description button is enabled only for a TD08 row that already has a
            ' registration number greater than 0.
            If NTSCStr(drRow("xx_tipo_documento")).Trim.ToUpper = "TD08" And NTSCInt(drRow("hh_numregpn")) > 0 Then
                Me.btnDescrizioneNC.Enabled = True
            Else
                Me.btnDescrizioneNC.Enabled = False
            End If

            Me.tlbNavigazioneDoc.Enabled = True

            ' Navigation is disabled only when the row is registered but has neither hh_xxtipobf
            ' nor hh_numdoc_mag. For example, 0, 0, 15 disables it, while 0, 4, 15 leaves it
            ' enabled.
            If NTSCInt(drRow("hh_xxtipobf")) = 0 And NTSCInt(drRow("hh_numdoc_mag")) = 0 And NTSCInt(drRow("hh_numregpn")) > 0 Then
                Me.tlbNavigazioneDoc.Enabled = False
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Runs before the grid commits the row. Setting e.Allow to False when Salva fails cancels the
    ''' update, so the user stays on the unsaved row. Exit Sub still passes through Finally, so the
    ''' cursor is always restored.
    ''' </summary>
    Public Overridable Sub grvCofa_NTSBeforeRowUpdate(sender As Object, e As DevExpress.XtraGrid.Views.Base.RowAllowEventArgs) Handles grvCofa.NTSBeforeRowUpdate
        Try
            Me.Cursor = Cursors.WaitCursor

            If Me.grvCofa.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            If Me.Salva() = False Then
                e.Allow = False
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    Public Overridable Sub grvCofa_NTSFocusedRowChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs) Handles grvCofa.NTSFocusedRowChanged
        Try
            Me.SetStatoRiga()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when there is no current row, since nothing needs saving. If an exception is
    ''' caught, the function falls through and returns the default False, which the callers treat as
    ''' a failed save.
    ''' </summary>
    Public Overridable Function Salva() As Boolean
        Try
            Me.Cursor = Cursors.WaitCursor

            ' The last edited control is validated first, so its pending value reaches the row
            ' before SalvaRiga reads it.
            Me.ValidaLastControl()

            If Me.grvCofa.NTSGetCurrentDataRow Is Nothing Then Return True

            If Me.oCleCofe.SalvaRiga = False Then
                Return False
            End If

            Salva = True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Function
    Public Overridable Sub tlbEsci_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbEsci.ItemClick
        Try
            Me.Close()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub tlbGuida_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbGuida.ItemClick
        ' Sends an F1 keystroke to the focused control, so help opens through the same path as
        ' pressing F1.
        SendKeys.Send("{F1}")
    End Sub
    Public Overridable Sub tlbRipristina_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbRipristina.ItemClick
        Try
            ' Restoring aborts if the grid's before-step returns False. Otherwise oCleCofe reloads
            ' the row from the binding's current position and filter, and the after-step refreshes
            ' the grid.
            If Me.grvCofa.NTSRipristinaRigaCorrenteBefore(Me.dcCofe, True) = False Then Exit Sub
            Me.oCleCofe.Ripristina(Me.dcCofe.Position, Me.dcCofe.Filter)
            Me.grvCofa.NTSRipristinaRigaCorrenteAfter()
        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Sub
    Public Overridable Sub EseguiAzioni()
        Dim oFrmAzioni As FRMAZIONI = Nothing
        Dim oCleParametri As New CLE__CLDP
        Dim intLiv As Integer = 0
        Dim strAzione As String = ""
        Dim strIdAzione As String = ""
        Dim bAzionePianificata As Boolean = False

        Try
            If Me.ValidazioniPreAzioni() = False Then Exit Sub
            ' With no header rows loaded there is nothing to act on, so the method exits before
            ' any dialog is shown.
            If Me.dsCofe Is Nothing OrElse Me.dsCofe.Tables(TESTA) Is Nothing OrElse Me.dsCofe.Tables(TESTA).Rows.Count = 0 Then Exit Sub

            If Me.oCleCofe.bFatturazioneSemplificata = False Then
                If Me.oCleCofe.TestPreAzione(strAzione, intLiv) = False Then
                    Exit Sub
                End If

                oCleParametri.strPar1 = strAzione
                oCleParametri.dPar1 = intLiv
                ' FRMAZIONI receives the same CLE__CLDP object that carries the action text and
                ' level in strPar1 and dPar1. After ShowDialog, the code reads bPar1 as the
                ' confirmation and strPar2 as the chosen action code.
                oFrmAzioni = CType(Me.NTSNewFormModal("FRMAZIONI"), FRMAZIONI)
                oFrmAzioni.Init(Me.oMenu, oCleParametri, Me.DittaCorrente, Nothing)
                oFrmAzioni.InitEntity(Me.oCleCofe)
                oFrmAzioni.ShowDialog()

                If oCleParametri.bPar1 = False Then
                    Exit Sub
                Else
                    strIdAzione = oCleParametri.strPar2
                    Me.Cursor = Cursors.WaitCursor
                    ' The selector is upper-cased, so every Case matches regardless of the code's
                    ' casing. Each branch shows a status text and stops at the first routine that
                    ' returns False. An unknown code shows a message and runs nothing.
                    Select Case strIdAzione.ToUpper
                        Case "SIMUL".ToUpper
                            Me.lblStatoAzione.Text = "Elaborazione simulazione in corso..."

                            If Me.GenerazioneFatturaElettronica(True, False) = False Then
                                Exit Sub
                            End If
                        Case "ARCHI"
                            Me.lblStatoAzione.Text = "Generazione ed archiviazione XML in corso..."

                            If Me.GenerazioneFatturaElettronica(False, False) = False Then
                                Exit Sub
                            End If
                        Case "RIGEN"
                            Me.lblStatoAzione.Text = "Rigenerazione ed archiviazione XML in corso..."

                            If Me.GenerazioneFatturaElettronica(False, True) = False Then
                                Exit Sub
                            End If
                        Case "FIRMA"
                            Me.lblStatoAzione.Text = "Firma documenti in corso..."

                            If Me.FirmaDocumenti = False Then
                                Exit Sub
                            End If
                        Case "INSDI"
                            Me.lblStatoAzione.Text = "Invio documenti a SDI in corso..."

                            If Me.InvioDocumentiASdi = False Then
                                Exit Sub
                            End If
                        Case "INDEA"
                            Me.lblStatoAzione.Text = "Invio documenti a Doc Easy in corso..."

                            If Me.InvioDocumentiDocEasy = False Then
                                Exit Sub
                            End If
                        Case "INPRO"
                            Me.lblStatoAzione.Text = "Invio documenti a provider in corso..."

                            If Me.InvioDocumentiProvider = False Then
                                Exit Sub
                            End If
                        Case "STDEA"
                            Me.lblStatoAzione.Text = "Aggiornamento stato da Doc Easy in corso..."

                            If Me.LetturaStatoDocEasy = False Then
                                Exit Sub
                            End If

                        Case "AGGIO"
                            Me.lblStatoAzione.Text = "Aggiornamento dati in corso..."

                            If Me.AggiornamentoDati = False Then
                                Exit Sub
                            End If
                        Case "CANC"
                            Me.lblStatoAzione.Text = "Cancellazione documenti in corso..."

                            If Me.CancellaDocumenti = False Then
                                Exit Sub
                            End If
                        Case Else
                            oApp.MsgBoxInfo("Azione " & strIdAzione & " non censita")
                            Exit Sub
                    End Select
                End If
            Else
                ' In simplified invoicing no dialog is shown. bAzionePianificata is still False
                ' here, so this is the same call the "ARCHI" branch makes.
                Me.GenerazioneFatturaElettronica(False, bAzionePianificata)
            End If

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        Finally
            ' Finally runs after every Exit Sub above as well. It clears the status label and
            ' cursor, and hands the dialog to DisposeFormSecondaria, which receives Nothing when
            ' the dialog was never created.
            Me.DisposeFormSecondaria(oFrmAzioni)
            Me.lblStatoAzione.Text = ""
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Saves the current row, then resets per-action state: oCleCofe gets a fresh, empty
    ''' l_idDatiGenerali list, and the grid color flag goes back to "OK". If an exception is caught,
    ''' the function returns the default False.
    ''' </summary>
    Public Overridable Function ValidazioniPreAzioni() As Boolean
        Try
            Me.ValidaLastControl()

            If Me.Salva = False Then
                Return False
            End If

            Me.oCleCofe.l_idDatiGenerali = New List(Of Integer)
            Me.strGrvCofaBackColorType = "OK"

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' Does the same save as ValidazioniPreAzioni but leaves l_idDatiGenerali and the color flag
    ''' untouched.
    ''' </summary>
    Public Overridable Function ValidazioniPreAzioniFiltra() As Boolean
        Try
            Me.ValidaLastControl()

            If Me.Salva = False Then
                Return False
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function
    ''' <summary>
    ''' drRow is an output parameter. On success it holds the focused grid row. When no row is
    ''' focused, the user is asked to select a document and the function returns False.
    ''' </summary>
    Public Overridable Function ValidazioniOperazioniSingoloDocumento(ByRef drRow As DataRow) As Boolean
        Try
            If Me.ValidazioniPreAzioni() = False Then
                Return False
            End If

            If Me.dsCofe Is Nothing OrElse Me.dsCofe.Tables(TESTA) Is Nothing OrElse Me.dsCofe.Tables(TESTA).Rows.Count = 0 Then
                Return False
            End If

            drRow = Me.grvCofa.NTSGetCurrentDataRow
            If drRow Is Nothing Then
                oApp.MsgBoxInfo("Posizionarsi in griglia sopra un documento")
                Return False
            End If

            Return True

        Catch ex As Exception
            CLN__STD.GestErr(ex, Me, "")
        End Try
    End Function

End Class

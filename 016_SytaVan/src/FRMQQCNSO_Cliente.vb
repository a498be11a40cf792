Imports SytaVan.CLN__STD
Imports System.IO
Imports DevExpress.XtraBars

Partial Public Class FRMQQCNSO
    Inherits FRM__CHIL

	Public Enum TipoSchedulazione
		IMPORT_DA_PEC = 0
		IMPORT_DA_CARTELLA = 1
		IMPORT_DA_DOCEASY = 2
	End Enum

	Private Sub btnCreaCliente_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles btnCreaCliente.ItemClick
		Try
			Dim contoF As Int32
			Dim P_IVA As String = ""
			Dim COD_FISC As String = ""
			Dim NAZIONE As String = ""
			Dim DESCRIZIONE As String = ""

            If grvNso.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            If NTSCInt(grvNso.NTSGetCurrentDataRow()("or_conto_bus_Intestatario_fattura")) > 0 Then
                ApriCliente()
            Else
                Dim CodfiscDaCreare As String = NTSCStr(grvNso.NTSGetCurrentDataRow()("or_accounting_customer_party_tax_schema_company_id")).Trim
                ' More than two characters are required so that both the country prefix and the
                ' remaining code are non-empty when split below.
                If CodfiscDaCreare <> "" And CodfiscDaCreare.Length > 2 Then
                    Dim MastroCli As String = ""
                    Dim STR1 As String = ""
                    Dim STR2 As String = ""
                    oCleCnso.GetParamFE(oCleCnso.strDittaCorrente, 0, "MastroCliente", MastroCli, STR1, STR2)

                    ' The customer ledger parameter of electronic invoicing must be a positive
                    ' number; otherwise nothing is created.
                    If NTSCInt(MastroCli) > 0 Then

                        'Utilizzando perficciamente lo schema le regole previste per il formato italiano per la partita iva:
                        'Il codice Paese ‘IT’ è rappresentato in 2 caratteri.
                        'Il codice fiscale italiano è rappresentato con al massimo 16 caratteri mentre la partita IVA con al massimo 11.
                        'Tutti i caratteri che utilizzano il Codice Fiscale Italiano sono alfanumerici; nella Partita IVA italiana sono numerici.
                        NAZIONE = CodfiscDaCreare.Substring(0, 2)
                        ' Everything after the two-character country prefix is kept as the code,
                        ' e.g. "IT01234567890" gives NAZIONE "IT" and COD_FISC "01234567890".
                        COD_FISC = CodfiscDaCreare.Substring(2, CodfiscDaCreare.Length - 2)

                        Dim strErrore As String = ""
                        Dim cognome_denominazione As String = NTSCStr(grvNso.NTSGetCurrentDataRow()("or_accounting_customer_party_partyname_name"))
                        'Se era vuoto allora 2 cose possono essere successe: non era mia l'intestazione fatt ma il comittente (Realizzato in Italia da un artigiano) oppure se è una ditta anche se non c'era il conto intestatario il tag esisteva e sono andato ugualmente in or_accounting_customer_party_partyname_name -->> !! attenzione qui è in or_buyer_customer_party_partyname_name !! perchè è stato usato per l'intestazione del conto clie
                        If cognome_denominazione.Trim = "" AndAlso NTSCStr(grvNso.NTSGetCurrentDataRow()("or_accounting_customer_party_tax_schema_company_id")) = NTSCStr(grvNso.NTSGetCurrentDataRow()("or_buyer_customer_party_tax_schema_company_id")) Then
                            cognome_denominazione = NTSCStr(grvNso.NTSGetCurrentDataRow()("or_buyer_customer_party_partyname_name"))
                        End If
                        Dim esisteClienteConStessiDati As Boolean = False
                        ' A failed existence check only shows the error; creation still goes
                        ' ahead.
                        If Not oCleCnso.ocleBusf.ControllaClieForn(CodfiscDaCreare, P_IVA, contoF, "C", True, esisteClienteConStessiDati, strErrore) Then
                            oApp.MsgBoxErr("Errore nel controllo esistenza cliente. Err:" & strErrore)
                        End If

                        If esisteClienteConStessiDati Then
                            Dim Messaggio As String = "Attenzione esiste un cliente con la stessa p.iva/cod fiscale, conto: '" & contoF & "'." & Environment.NewLine & "Si vuole creare nuovo cliente?"
                            If oApp.MsgBoxInfoYesNo_DefNo(Messaggio) <> DialogResult.Yes Then Exit Sub
                        End If

                        oCleCnso.ocleBusf.CreaClienteFornitore(COD_FISC, P_IVA, NAZIONE, contoF, "C", cognome_denominazione, NTSCInt(MastroCli), Nothing, strErrore)

                        ' Success is judged only by contoF being above zero after the call;
                        ' otherwise strErrore is shown if it was set.
                        If contoF > 0 Then
                            ' Writing the new account back into the row means the next click on
                            ' this button opens the customer instead of creating it again.
                            grvNso.NTSGetCurrentDataRow()("or_conto_bus_Intestatario_fattura") = contoF
                            ApriCliente()
                        Else
                            If strErrore <> "" Then oApp.MsgBoxErr(strErrore)
                        End If
                    Else
                        oApp.MsgBoxErr("Valorizzare il mastro cliente nei parametri della fatturazione elettronica")
                    End If

                End If
            End If
        Catch ex As Exception
			GestErr(ex, Me, "")
		Finally
			' Runs on every exit, including the early Exit Sub paths.
			Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tlbImpegnoclienteDettaglio_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbImpegnoclienteDettaglio.ItemClick

		Dim oPar As CLE__CLDP
        Dim rowData As System.Data.DataRow
        Dim dtCliente, dtRighe As System.Data.DataTable
		Dim Messaggio As String = ""
        Dim filePath As String = ""
        Dim oPar2 As New CLE__CLDP
        Dim dtDataConsegna As DataTable

        Try
			If grvNso.NTSGetCurrentDataRow Is Nothing Then Exit Sub
			' Saving can change the grid's current row, so the row is checked again afterwards.
			If Not Salva() Then Exit Sub
			If grvNso.NTSGetCurrentDataRow Is Nothing Then Exit Sub

			' Orders in state 3 or 4 are refused, as the message says they are fulfilled or
			' closed.
			If NTSCInt(grvNso.NTSGetCurrentDataRow()("or_id_stato")) = 3 Or NTSCInt(grvNso.NTSGetCurrentDataRow()("or_id_stato")) = 4 Then
                oApp.MsgBoxErr("Impossibile creare un impegno da un ordine NSO Evaso o Chiuso a Saldo.")
                Exit Sub
            End If

            'Apro intestazione, dialog in cui indico il committente/intestazione fattura per l'impegno
            Dim frmApriImpegno As FRMAPRIPRIIMPEGNO = New FRMAPRIPRIIMPEGNO
            oPar2.dPar1 = NTSCInt(grvNso.NTSGetCurrentDataRow()("or_conto_bus_cliente"))
            oPar2.dPar2 = NTSCInt(grvNso.NTSGetCurrentDataRow()("or_conto_bus_Intestatario_fattura"))
            oPar2.strPar1 = grvNso.NTSGetCurrentDataRow()("or_dataScarico").ToString()
            frmApriImpegno.Init(oMenu, oPar2, DittaCorrente, Nothing)
            frmApriImpegno.InitEntity(oCleCnso)
            frmApriImpegno.ShowDialog()

            'Rifiutato il FRM.. (PER PARAMETRI...)
            If Not oPar2.bPar1 Then Exit Sub

            dtCliente = oPar2.ctlPar1
			oPar = New CLE__CLDP

			'se non è impostato il cliente avviso l'utente e poi esco
            If NTSCInt(dtCliente.Rows(0)("codice_cliente")) = 0 Then oApp.MsgBoxErr("Cliente intestatario  non impostato.") : Exit Sub

            'Apre nuovo impegno (Filtro di applicazione = Tutti)
            oCleCnso.GetInfoOrdineNSO(NTSCInt(grvNso.NTSGetCurrentDataRow()("or_id_nso")), NTSCInt(grvNso.NTSGetCurrentDataRow()("or_id_sbd")), rowData)

            'Prendiamo La data di consegna dell'ordine appena selezionato    
            oCleCnso.GetDataConsegnaOrdineNSO(NTSCInt(grvNso.NTSGetCurrentDataRow()("or_id_nso")), NTSCInt(grvNso.NTSGetCurrentDataRow()("or_id_sbd")), dtDataConsegna)
            ' The delivery date is copied only when the first cell of the first row holds a
            ' non-null value.
            If Not dtDataConsegna Is Nothing AndAlso dtDataConsegna.Rows.Count > 0 AndAlso Not dtDataConsegna.Rows(0).Item(0) Is Nothing AndAlso Not dtDataConsegna.Rows(0).Item(0).Equals(DBNull.Value) Then
                dtCliente.Rows(0)("xxDataConsegnaNSO") = dtDataConsegna.Rows(0).Item(0)
            End If


            If oCleCnso.GetInfoLineeOrdineNSO(NTSCInt(grvNso.NTSGetCurrentDataRow()("or_id_nso")), NTSCInt(grvNso.NTSGetCurrentDataRow()("or_id_sbd")), NTSCInt(dtCliente.Rows(0)("codice_cliente")), dtRighe, Messaggio) = False Then
				' '#' in the returned message marks a line break.
				Messaggio = Messaggio.Replace("#", Environment.NewLine)
				oApp.MsgBoxErr("Attenzione errore nel reperimento dei dati di dettaglio delle righe dell'ordine. " & Environment.NewLine & Messaggio)
			End If


			' Anomalies can be returned even when the lines were read, so the log is written
			' whenever Messaggio is not empty. Each run overwrites generaIC.txt.
			If Messaggio <> "" Then
				Messaggio = Messaggio.Replace("#", Environment.NewLine)
                oApp.MsgBoxErr("Attenzione: anomalie riscontrate verificare il log. ")
                filePath = Path.Combine(oApp.AscDir, "generaIC.txt")
                File.WriteAllText(filePath, Messaggio)
                If oCleCnso.IsSbc Then
                    IS_ShowFileOnSbc(filePath)
                Else
                    Process.Start(filePath)
                End If

            End If

            ' These checks come after the log, so anomalies are shown even when the order is then
            ' rejected.
            If rowData Is Nothing Then oApp.MsgBoxErr("Nso inseistente.") : Exit Sub
			If dtRighe Is Nothing OrElse dtRighe.Rows.Count = 0 Then oApp.MsgBoxErr("Nso righe di dettaglio non presenti.") : Exit Sub

            Dim propertyInfo As Reflection.PropertyInfo
            Dim instance As Object
			Try
				' When CLE__CLDP exposes ObjVeltadexBfReserved the data travels in its
				' String1/String2 and Object1–Object3; otherwise in the strPar/ctlPar fields. Any
				' reflection failure stops the command.
				propertyInfo = oPar.GetType().GetProperty("ObjVeltadexBfReserved")
				If propertyInfo Is Nothing Then
					oPar.strPar4 = "R"
					oPar.strPar3 = "NUOV-NSO-RIGHE"
					oPar.ctlPar4 = dtRighe
					oPar.ctlPar3 = dtCliente
				Else
					instance = Activator.CreateInstance(propertyInfo.PropertyType)
					instance.GetType().GetProperty("String1").SetValue(instance, "R")
					instance.GetType().GetProperty("String2").SetValue(instance, "NUOV-NSO-RIGHE")
					instance.GetType().GetProperty("Object1").SetValue(instance, rowData)
					instance.GetType().GetProperty("Object2").SetValue(instance, dtRighe)
					instance.GetType().GetProperty("Object3").SetValue(instance, dtCliente)
					propertyInfo.SetValue(oPar, instance)
				End If

			Catch ex As Exception
				oApp.MsgBoxErr("Funzione non implementata in questa versione.")
				Exit Sub
			End Try
        
            'queste due parametri servono per distinguere una ricerca normale da una ricerca richiesta da un impegno generico
            oPar.ctlPar5 = rowData
            oPar.strPar3 = "NUOV-NSO-RIGHE"

            ' FRMORGSOR receives oPar and builds the commitment from the order lines.
            oMenu.RunChild("SytaVan", "FRMORGSOR", "", DittaCorrente, "", "BNORGSOR", oPar, "", False, True)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    Private Sub tlbApriordineChiuso_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbApriordineChiuso.ItemClick

        Try
            If grvNso.NTSGetCurrentDataRow Is Nothing Then Exit Sub

            ' Pending edits are saved before the order's state is restored.
            If Not Salva() Then Exit Sub

            oCleCnso.RipristinaStatoOrdine(grvNso.NTSGetCurrentDataRow)

        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try

    End Sub

    Private Sub tlbStampa_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampa.ItemClick
        Try
            grNso.Print()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    Private Sub tlbStampaVideo_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbStampaVideo.ItemClick
        Try
            grNso.ShowPrintPreview()
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>The orders of the grid as an Excel sheet in AscDir, then opened.</summary>
    Private Sub tlbToExcel_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbToExcel.ItemClick
        Dim strFile As String = ""
        Try
            If dcNso Is Nothing OrElse dcNso.DataSource Is Nothing Then Exit Sub
            strFile = Path.Combine(oApp.AscDir, "BNQQCNSO_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".xls")
            grNso.ExportToXls(strFile)
            If oCleCnso.IsSbc Then
                IS_ShowFileOnSbc(strFile)
            Else
                Process.Start(strFile)
            End If
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

    ''' <summary>
    ''' The console's scheduling file: the import of the orders from PEC, the run GetTipoSchedulazione
    ''' takes by default (the dialogs of the other imports write their own).
    ''' </summary>
    Private Sub tlbCreaBub_ItemClick(sender As System.Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles tlbCreaBub.ItemClick
        Dim strFile As String = oApp.AscDir & "\BNQQCNSO.BUB"
        Try
            If File.Exists(strFile) Then
                If oApp.MsgBoxInfoYesNo_DefNo(oApp.Tr(Me, 128744957738192000, "Esiste già un file con nome |" & strFile & "|: sovrascriverlo?")) = Windows.Forms.DialogResult.No Then Exit Sub
            End If
            Using sw As New StreamWriter(strFile, False)
                sw.WriteLine("TIPO_SCHEDULAZIONE=" & CInt(TipoSchedulazione.IMPORT_DA_PEC))
            End Using
            oApp.MsgBoxInfo(oApp.Tr(Me, 128744371685129000, "Creato file |" & strFile & "| correttamente"))
        Catch ex As Exception
            GestErr(ex, Me, "")
        End Try
    End Sub

End Class

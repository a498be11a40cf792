' Imports electronic invoice XML files and their notifications into a console by hand, opens or
' downloads a row's XML and attachments, and rebuilds the payment due dates of documents. A manual
' document import first runs the duplicate check, then registers the file through ObjBusf, then
' stores the invoice data through a second ObjBusf call. The id that comes back is added to
' l_idDatiGenerali, a list kept on the class. The CalcolaScadenze overloads load document rows and
' pass them all to ControlloScadenze. For each row it handles, that method deletes the stored due
' dates and inserts new ones, either copied from the document or computed by
' _oCleLbmenu.CalcolaScad.
Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.IO
Imports System.Data
Imports System.Windows.Forms
Imports BusinessLogic
Imports DataLayer
Imports TableDefinition
Imports SytaVan.CFC.Contabilita
Imports SytaVan.CLN__STD
Imports System.Linq
Imports DevExpress.XtraBars
Imports System.Data.Common


Partial Public Class CLEQQCOFE
	Inherits CLE__BASE

	'Oggetto C.L. di struttura

	Public Overridable Function AggiuntaManualeDocumento(ByVal strPathFattura As String, ByRef strMsg As String, ByRef strWarning As String, ByVal visualizzaErrori As Boolean) As Boolean
		Dim nIdBusinessFile As Integer = 0
		Dim dtDataDoc As DateTime = #1/1/1900#
		Dim strSerie As String = ""
		Dim strNumDoc As String = ""
		Dim strPiva As String = ""
		Dim strCodFisc As String = ""
		Dim strTipoDoc As String = ""
		Dim strRagSoc As String = ""
		Dim nConto As Integer = 0
		Dim nIdDatiGenerali As Integer = 0
		Try
			' The duplicate check runs before anything is registered, so a rejected file leaves no
			' trace and strMsg carries the reason.
			If Not checkPresenzaFile(strPathFattura, strMsg) Then
				Return False
			End If

			' The ByRef values filled here (business file id, document type, date, series, number,
			' VAT number, tax code, name, account) are the inputs of the next call.
			If Not ObjBusf.FattElettr_Console_AggiuntaManualeDocumento(strDittaCorrente, strPathFattura, True, nIdBusinessFile, strTipoDoc, dtDataDoc, strSerie, strNumDoc, strPiva, strCodFisc, strRagSoc, nConto, visualizzaErrori, strWarning, strMsg) Then
				Return False
			End If

			' The document type is turned into an internal code first, e.g. "TD04" becomes "N". On
			' failure the id is reset to 0 so that nothing is recorded.
			If Not ObjBusf.InsertXML_Vendita(strPathFattura, nIdBusinessFile, DecodificaInversaTipork(strTipoDoc), dtDataDoc, strSerie, strNumDoc, strPiva, strCodFisc, strRagSoc, nConto, nIdDatiGenerali, strMsg) Then
				nIdDatiGenerali = 0
				Return False
			End If

			' Only non-zero ids are added to l_idDatiGenerali.
			If nIdDatiGenerali <> 0 Then
				l_idDatiGenerali.Add(nIdDatiGenerali)
			End If

			Return True
		Catch ex As Exception
			strMsg = ex.Message
			' The error text always goes to strMsg; the error dialog is shown only when
			' visualizzaErrori is True.
			If visualizzaErrori Then
				CLN__STD.GestErr(ex, Me, "")
			End If
		End Try
		Return False
	End Function

	''' <summary>
	''' Returns True only when the console data was read and no blocking duplicate was found; on an
	''' exception bRet stays False.
	''' </summary>
	Public Overridable Function checkPresenzaFile(ByVal strPathFattura As String, ByRef strMsg As String) As Boolean
		Dim bRet As Boolean
		Dim dttConsole As New DataTable()
		Try
			Dim strNomeFile As String = Path.GetFileName(strPathFattura)
			If Not ObjBusf.FattElettr_Console_GetDatiConsoleBF(strDittaCorrente, Nothing, dttConsole) Then
				Return False
			End If

			' Column names are adjusted first because the filter below depends on
			' xx_nome_file_orig.
			AdeguaNomiColonneTabellaConsoleBF(dttConsole)

			' Only the file name is compared, not the full path, and CStrSQL quotes it for the
			' filter. A match is rejected unless renaming is enabled and
			' bSaltaControlliFE_Duplicata is also True.
			If dttConsole.Select("xx_nome_file_orig = " & CStrSQL(strNomeFile)).Length > 0 AndAlso (Not ObjBusf.bFattElettr_Rinomina() Or Not bSaltaControlliFE_Duplicata) Then
				strMsg = "Il file " & strNomeFile & " è già stato importato in precedenza"
				Return False
			End If

			bRet = True
		Catch ex As Exception
			strMsg = ex.Message
			CLN__STD.GestErr(ex, Me, "")
		End Try
		Return bRet
	End Function

	Public Overridable Function AggiuntaManualeNotifica(ByVal strPathNotifica As String, ByVal drRow As DataRow) As Boolean
		Dim bRet As Boolean
		Try
			' The notification is linked to the business file id taken from the selected row.
			If Not ObjBusf.FattElettr_Console_AggiuntaManualeNotifica(strDittaCorrente, NTSCInt(drRow!hh_Id_BusinessFile), strPathNotifica, True) Then
				Return False
			End If
			bRet = True
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
		Return bRet
	End Function

	Public Overridable Function DecodificaInversaTipork(ByVal tipoDocFattElettr As String) As String
		Try
			' The input is upper-cased, so "td05" gives "E". Unknown codes give a single space,
			' and a Nothing input throws here and also returns " ".
			Select Case tipoDocFattElettr.ToUpper()
				Case "TD01", "TD02", "TD023", "TD26", "TD27"
					Return "A"
				Case "TD04"
					Return "N"
				Case "TD05"
					Return "E"
				Case "TD24", "TD25"
					Return "D"
				Case "TD16", "TD17", "TD18", "TD19", "TD20", "TD21", "TD22"
					Return "L"
				Case Else
					Return " "
			End Select
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
			Return " "
		End Try
	End Function

	Public Overridable Sub VisualizzaXml(ByVal drRow As DataRow)
		Dim nIdBusinessFile As Integer = 0
		Dim strFileXml As String = ""
		Try
			If drRow Is Nothing Then
				Return
			End If

			Dim ee As NTSEventArgs
			' Imported rows open the XML path stored on the row itself. Other rows fetch the file
			' through their business file id.
			If NTSCStr(drRow!xx_stato) = STATO_IMPORTATO_COD Then
				If NTSCStr(drRow!hh_path_xml_sim).Trim() = "" Then
					oApp.MsgBoxInfo("File XML non disponibile")
					Return
				End If
				' When IsSbc is True, the path goes out in a remote event instead of being started
				' on this machine.
				If IsSbc() Then
					ee = New NTSEventArgs(EVENTO_APERTURA_FILE_SBC, NTSCStr(drRow!hh_path_xml_sim).Trim())
					MyBase.ThrowRemoteEvent(ee)
				Else
					Process.Start(NTSCStr(drRow!hh_path_xml_sim).Trim())
				End If
			Else
				nIdBusinessFile = NTSCInt(drRow!hh_Id_BusinessFile)
				If nIdBusinessFile <> 0 Then
					If Not ObjBusf.FattElettr_Console_GetFileXmlFattElettr(strDittaCorrente, nIdBusinessFile, strFileXml) Then
						Return
					End If
					If Not File.Exists(strFileXml) Then
						oApp.MsgBoxInfo("File XML non disponibile")
						Return
					End If
					If IsSbc() Then
						ee = New NTSEventArgs(EVENTO_APERTURA_FILE_SBC, strFileXml)
						MyBase.ThrowRemoteEvent(ee)
					Else
						Process.Start(strFileXml)
					End If
				Else
					' Without a business file id, an event with an empty code and the message is
					' raised instead of opening anything.
					ee = New NTSEventArgs("", "ID BusinessFile della fattura non trovato")
					MyBase.ThrowRemoteEvent(ee)
				End If
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub

	Public Overridable Sub VisualizzaAllegati(ByVal drRow As DataRow)
		Dim nIdBusinessFile As Integer = 0
		Dim strErr As String = ""
		Try
			If drRow Is Nothing Then
				Return
			End If

			' For imported rows this only checks that the XML path is present. Only non-imported
			' rows with a business file id reach the attachment viewer.
			If NTSCStr(drRow!xx_stato) = STATO_IMPORTATO_COD Then
				If NTSCStr(drRow!hh_path_xml_sim).Trim() = "" Then
					oApp.MsgBoxInfo("File XML non è stato ancora generato")
					Return
				End If
			Else
				nIdBusinessFile = NTSCInt(drRow!hh_Id_BusinessFile)
				If nIdBusinessFile <> 0 Then
					If Not _ocleBusF.FattElettr_VisualizzaAllegati(strDittaCorrente, nIdBusinessFile, strErr) Then
						oApp.MsgBoxErr(strErr)
					End If
				Else
					oApp.MsgBoxInfo("File XML non è stato ancora generato")
				End If
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub

	Public Overridable Sub ScaricaAllegati(ByVal drRow As DataRow)
		Dim nIdBusinessFile As Integer = 0
		Dim strErr As String = ""
		Try
			If drRow Is Nothing Then
				Return
			End If

			' Same branching as VisualizzaAllegati: only non-imported rows with an id trigger the
			' download, and failures are shown in strErr.
			If NTSCStr(drRow!xx_stato) = STATO_IMPORTATO_COD Then
				If NTSCStr(drRow!hh_path_xml_sim).Trim() = "" Then
					oApp.MsgBoxInfo("File XML non è stato ancora generato")
					Return
				End If
			Else
				nIdBusinessFile = NTSCInt(drRow!hh_Id_BusinessFile)
				If nIdBusinessFile <> 0 Then
					If Not _ocleBusF.FattElettr_ScaricaAllegati(strDittaCorrente, nIdBusinessFile, strErr) Then
						oApp.MsgBoxErr(strErr)
					End If
				Else
					oApp.MsgBoxInfo("File XML non è stato ancora generato")
				End If
			End If
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
	End Sub

	Public Overridable Function StatiDocEasyCancellabili() As String
		Dim strStati As String = ""
		Try
			' Builds a comma-separated list of states whose IsCancellabileDocEasy is "S", each
			' quoted by CStrSQL. Two such states X and Y give CStrSQL(X) & "," & CStrSQL(Y). The
			' result is empty when there are none.
			For Each dtrStato As DataRow In dttStati.Rows
				If NTSCStr(dtrStato!IsCancellabileDocEasy).ToUpper() = "S" Then
					strStati = strStati & IIf(strStati.Trim() = "", "", ",").ToString() & CStrSQL(NTSCStr(dtrStato!StatoDocEasy))
				End If
			Next
			Return strStati
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
			Return ""
		End Try
	End Function

	Public Overridable Function CancellaRicerca(ByVal instid As Integer) As Boolean
		Return oCldCofe.CancellaRicerca(instid)
	End Function

	Public Overridable Function OpenControlloAnagraExt() As Boolean
		Dim bRet As Boolean
		Try
			Dim strValore As String = NTSCStr(oCldCofe.GetSettingBusDitt(strDittaCorrente, "BNQQCOFE", "OPZIONI", ".", "LANBERIA_ControlloAngraExt", " ", " ", " "))
			' The option counts as enabled only when the stored value is "S", in any case.
			' Anything else, or an error, returns False.
			If Not String.IsNullOrEmpty(strValore) AndAlso strValore.ToUpper() = "S" Then
				Return True
			End If
			bRet = False
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
		End Try
		Return bRet
	End Function

	Public Overridable Function CalcolaScadenze(ByRef strError As String) As Boolean
		Dim dttDoc As DataTable = Nothing
		Try
			' If there are no documents, the method returns True because there is nothing to
			' recalculate. Select("") returns every row as an array.
			If oCldCofe.GetDocumentiXScadenze(dttDoc) AndAlso dttDoc IsNot Nothing AndAlso dttDoc.Rows.Count > 0 Then
				Dim dtrDoc As DataRow() = dttDoc.Select("")
				Return CalcolaScadenze(dtrDoc, strError)
			End If
			Return True
		Catch ex As Exception
			' The message is appended, so text already in strError is kept.
			strError = strError & ex.Message
			Return False
		End Try
	End Function

	Public Overridable Function GetPrimaNotaDaDocumento(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByRef DataReg As DateTime, ByRef NumReg As Integer, ByRef strError As String) As Boolean
		Try
			Return oCldCofe.GetPrimaNotaDaDocumento(codditt, tipork, anno, serie, numero, DataReg, NumReg)
		Catch ex As Exception
			strError = ex.ToString()
			Return False
		End Try
	End Function

	Public Overridable Function CalcolaScadenze(ByVal codditt As String, ByVal tipork As String, ByVal anno As Integer, ByVal serie As String, ByVal numero As Integer, ByRef strError As String) As Boolean
		Dim bRet As Boolean
		Dim dttDoc As DataTable = Nothing
		Try
			' Loads a single document by its key. Not finding it counts as success, while an
			' exception leaves bRet False.
			If oCldCofe.GetDocumento(codditt, tipork, anno, serie, numero, dttDoc) AndAlso dttDoc IsNot Nothing AndAlso dttDoc.Rows.Count > 0 Then
				Dim dtrDoc As DataRow() = dttDoc.Select("")
				Return CalcolaScadenze(dtrDoc, strError)
			End If
			bRet = True
		Catch ex As Exception
			strError = ex.Message
		End Try
		Return bRet
	End Function

	Public Overridable Function CalcolaScadenze(ByVal dtrRow As DataRow(), ByRef strError As String) As Boolean
		Try
			' Passes the class-level bModuloCOGEAttivo flag, not a parameter.
			If Not ControlloScadenze(dtrRow, bModuloCOGEAttivo, strError) Then
				Return False
			End If
			Return True
		Catch ex As Exception
			strError = ex.Message
			Return False
		End Try
	End Function

	''' <summary>
	''' Handles a row only when bModuloCOGEAttivo is False, or when the row has autofattura = "S".
	''' If either step fails for a row, it returns False at once, so the rows after it are not
	''' touched.
	''' </summary>
	Public Function ControlloScadenze(ByVal dtrRighe As DataRow(), ByVal bModuloCOGEAttivo As Boolean, ByRef strLog As String) As Boolean
		Dim i As Integer = 0
		Dim j As Integer
		Dim nSegno As Short = 1
		Dim bChiudiConn As Boolean = False
		Dim strErr As String = ""
		Dim dbConn As DbConnection = Nothing
		Dim nRata As Integer = 0
		Dim bAutofattura As Boolean = False
		Try
			If dtrRighe IsNot Nothing AndAlso dtrRighe.Length > 0 Then
				dbConn = oCldCofe.ApriDB(CLE__APP.DBTIPO.DBAZI)
				' The presence of the autofattura column is checked once, on the table of the
				' first row, and applies to every row.
				bAutofattura = dtrRighe(0).Table.Columns.Contains("autofattura")

				For i = 0 To dtrRighe.Length - 1
					If Not bModuloCOGEAttivo OrElse (bAutofattura AndAlso NTSCStr(dtrRighe(i)!autofattura).ToUpper() = "S") Then
						Dim dtrDoc As DataRow = dtrRighe(i)
						Dim strTipork As String = NTSCStr(dtrDoc!tm_tipork)
						nSegno = 1
						' Types "N" and "£" store their installments with sign -1; every other
						' type uses +1.
						If strTipork = "N" Or strTipork = "£" Then
							nSegno = -1
						End If

						' With at most 8 installments, the amounts already stored on the document
						' are copied. Otherwise they are recomputed from the payment code.
						If NTSCShort(dtrDoc!tb_numrate) <= 8 Then
							' Existing due dates are removed first so that a rerun does not leave
							' duplicates. The result of the delete is not checked.
							oCldCofe.CancellaScadenza(NTSCStr(dtrDoc!codditt), strTipork, NTSCInt(dtrDoc!tm_anno), NTSCStr(dtrDoc!tm_serie), NTSCInt(dtrDoc!tm_numdoc), dbConn, strErr)
							nRata = 0
							For j = 1 To 8
								' Copying stops at the first zero amount. With impsca_1=100,
								' impsca_2=50 and impsca_3=0, installments 1 and 2 are inserted.
								If NTSCDec(dtrDoc("tm_impsca_" & j)) = 0 Then
									Exit For
								End If
								nRata = nRata + 1
								If Not oCldCofe.InserisciScadenza(NTSCStr(dtrDoc!codditt), strTipork, NTSCInt(dtrDoc!tm_anno), NTSCStr(dtrDoc!tm_serie), NTSCInt(dtrDoc!tm_numdoc), nRata, NTSCDate(dtrDoc("tm_datsca_" & j)), NTSCDec(dtrDoc("tm_impsca_" & j)), nSegno, NTSCInt(dtrDoc("tm_tippaga_" & j)), NTSCInt(dtrDoc!tm_codpaga), dbConn, strErr) Then
									strLog = strLog & strErr
									Return False
								End If
							Next
						Else
							Dim paramScad As New CLELBMENU.ParamCalcScad()
							' Filled by CalcolaScad with the payment type of each computed
							' installment, read from index 1 upward.
							Dim nTipPaga(60) As Integer
							paramScad.nCodpaga = NTSCInt(dtrDoc!tm_codpaga)
							paramScad.strDatrif = NTSCDate(dtrDoc!tm_datdoc).ToShortDateString()
							' When tb_decpaga is 3 or 4, the due dates are counted from tm_datapag
							' instead of the document date.
							If NTSCInt(dtrDoc!tb_decpaga) = 3 Or NTSCInt(dtrDoc!tb_decpaga) = 4 Then
								paramScad.strDatrif = NTSCDate(dtrDoc!tm_datapag).ToShortDateString()
							End If

							Dim dTotDoc As Decimal = NTSCDec(dtrDoc!tm_totdoc)
							Dim dTotOmag As Decimal = NTSCDec(dtrDoc!tm_totomag)
							Dim dPagato As Decimal = NTSCDec(dtrDoc!tm_pagato)
							Dim dPagato2 As Decimal = NTSCDec(dtrDoc!tm_pagato2)
							Dim dAbbuono As Decimal = NTSCDec(dtrDoc!tm_abbuono)
							Dim dIva As Decimal = 0

							' VAT is summed only over the seven slots whose VAT code is non-zero.
							For j = 1 To 7
								If NTSCShort(dtrDoc("tm_codiva_" & j)) <> 0 Then
									dIva = dIva + NTSCDec(dtrDoc("tm_imposta_" & j))
								End If
							Next

							paramScad.dTotfat = ArrDbl(dTotDoc - dTotOmag, 4)
							' Payments, rounding discount and change are taken into account.
							' Totdoc 1000, omag 0, pagato 200, pagato2 0, resto 10 and abbuono 5
							' give 1000-0-200-0+10-5 = 805.
							If dPagato <> 0 Or dPagato2 <> 0 Or dAbbuono <> 0 Then
								paramScad.dTotfat = ArrDbl(dTotDoc - dTotOmag - dPagato - dPagato2 + NTSCDec(dtrDoc!tm_resto) - dAbbuono, 4)
							End If

							' For types K, L, J and "(" with a non-zero tm_codntra, the VAT total
							' is removed from the amount to split.
							If (strTipork = "K" Or strTipork = "L" Or strTipork = "J" Or strTipork = "(") And NTSCShort(dtrDoc!tm_codntra) <> 0 Then
								paramScad.dTotfat = ArrDbl(paramScad.dTotfat - dIva, 4)
							End If

							' When the total is zero, nothing is recalculated and the existing due
							' dates stay as they are.
							If paramScad.dTotfat <> 0 Then
								Dim dSpese As Decimal = ArrDbl(NTSCDec(dtrDoc!tm_speacc) + NTSCDec(dtrDoc!tm_speinc) + NTSCDec(dtrDoc!tm_speimb) + NTSCDec(dtrDoc!tm_bolli), 4)
								paramScad.dTotfatval = 0
								paramScad.dIvaval = 0
								paramScad.dSpeseval = 0
								paramScad.dIva = ArrDbl(dIva, 4)
								paramScad.dSpese = dSpese

								' The foreign-currency amounts are passed as zero. The return
								' value is the number of installments filled in strDatsca, dImpsca
								' and nTipPaga, starting at index 1.
								Dim nNumScad As Integer = _oCleLbmenu.CalcolaScad(dtrDoc("codditt").ToString(), paramScad.nCodpaga, paramScad.strDatrif, paramScad.dTotfat, paramScad.dTotfatval, paramScad.dIva, paramScad.dIvaval, paramScad.dSpese, paramScad.dSpeseval, paramScad.strDatsca, paramScad.dImpsca, paramScad.dImpscaval, nTipPaga, strLog, 99, 0)
								If nNumScad > 0 Then
									' Deletion happens only when at least one installment was
									' computed, so a zero result keeps the old due dates.
									oCldCofe.CancellaScadenza(NTSCStr(dtrDoc!codditt), strTipork, NTSCInt(dtrDoc!tm_anno), NTSCStr(dtrDoc!tm_serie), NTSCInt(dtrDoc!tm_numdoc), dbConn, strErr)
									For j = 1 To nNumScad
										If Not oCldCofe.InserisciScadenza(NTSCStr(dtrDoc!codditt), strTipork, NTSCInt(dtrDoc!tm_anno), NTSCStr(dtrDoc!tm_serie), NTSCInt(dtrDoc!tm_numdoc), j, NTSCDate(paramScad.strDatsca(j)), paramScad.dImpsca(j), nSegno, nTipPaga(j), NTSCInt(dtrDoc!tm_codpaga), dbConn, strErr) Then
											strLog = strLog & strErr
											Return False
										End If
									Next
								End If
							End If
						End If
					End If
				Next
			End If

			Return True
		Catch ex As Exception
			strLog = strLog & CLN__STD.GestErr(ex, Me, "")
			Return False
		Finally
			If dbConn IsNot Nothing AndAlso dbConn.State = ConnectionState.Open Then
				If bChiudiConn Then
					dbConn.Close()
				End If
			End If
		End Try
	End Function

	Public Overridable Function CheckTabellaBolli(ByRef isPresente As Boolean) As Boolean
		' Delegates to the data layer; isPresente receives the result of the check.
		Return oCldCofe.CheckTabellaBolli(isPresente)
	End Function
    End Class

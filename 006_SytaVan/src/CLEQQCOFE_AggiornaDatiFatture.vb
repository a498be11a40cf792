' Updates invoice data for a batch of selected document rows, and checks order details before a
' document is archived. AggiornaDatiFatture opens a log, then handles each row in turn. For each
' row it reports progress, runs a base check, recalculates due dates and updates the document
' tables through oCldCofe, logging any row that fails. The log is closed in Finally on every exit
' path. TestPreArchivia runs two order-detail checks through the same data object and returns the
' first failure as a message.
Imports SytaVan.CLN__STD
Imports System.Data.SqlServer.Server
Imports SytaVan.CLDQQCOFE
Imports System.Data.SqlClient

Partial Public Class CLEQQCOFE
	Inherits CLE__BASE

#Region "Dichiarazioni"
#End Region

	Public Overridable Function AggiornaDatiFatture(ByVal bRielabDatiCig As Boolean, _
									   ByVal bRielabDatiBollo As Boolean, _
									   ByVal drRows() As DataRow) As Boolean

		Dim sMsg As String = ""
		Dim sMsgErrRiep As String = ""
		Dim sMsgErrDett As String = ""
		Dim iCont As Integer
		Dim riga As DataRow
		Dim nomeFileLog As String

		Try

			iCont = 1
			sMsgErrRiep = "AGGIORNAMENTO DATI FATTURE"

			nomeFileLog = "BNQQCOFE_Aggiornamento"
			LogStart(nomeFileLog, sMsgErrRiep, False)

			For Each riga In drRows

				' The progress text counts rows from 1, for example "Aggiornamento in corso : 3 di
				' 10".
				ThrowRemoteEvent(New NTSEventArgs("AGGLBLS", "Aggiornamento in corso : " & iCont.ToString & " di " & drRows.Count.ToString))

				' This text identifies the row in every log entry written for it.
				sMsgErrDett = NTSCStr(riga("xx_tipork")) & " numero: " & NTSCInt(riga("hh_numdoc")) & " - serie: '" & NTSCStr(riga("hh_serie")) & "' - anno: " & NTSCInt(riga("hh_anno"))

				'CONTROLLI DI BASE PER I RECORD CHE PROVENGONO DALLA POSIZIONE PIU
				If Not CheckPrinotBeforeGeneraFE(False, NTSCStr(riga("codditt")), riga, False) Then
					Call LogWrite(sMsgErrDett & vbNewLine & "AGGIORNAMENTO FALLITO" & vbNewLine & "Cause errore:" & vbNewLine & "Documento non contabilizzato o conto non censito nell'anagrafica Cli/For" & vbNewLine & vbNewLine, True)
					' Skipping here also skips the increment below, so the counter is advanced
					' before moving on.
					iCont = iCont + 1
					Continue For
				End If

				' Unlike the logged failures, a due-date failure returns False at once and leaves
				' the remaining rows unprocessed.
				If Not CalcolaScadenze(NTSCStr(riga("codditt")), NTSCStr(riga("hh_tipork")), NTSCInt(riga("hh_anno")), NTSCStr(riga("hh_serie")), NTSCInt(riga("hh_numdoc")), sMsg) Then
					Return False
				End If

				' "S" is passed when hh_xxtipobf is 0, and "N" otherwise.
				If Not oCldCofe.AggiornaTabelleDocumento(1, NTSCStr(riga("codditt")), _
														 NTSCStr(riga("hh_tipork")), _
														 NTSCInt(riga("hh_anno")), _
														 NTSCStr(riga("hh_serie")), _
														 NTSCInt(riga("hh_numdoc")), _
														 bRielabDatiCig, bRielabDatiBollo, bModuloCOGEAttivo, bModuloCONAIAttivo, _
														 bForzaScadSaldate, NTSCInt(riga("hh_Id_DatiGenerali")), _
														 bPopolAutomaticoBeneficiario, bAddNoteADescrRiga, False, sStringaDescrRigaVuota, NTSCStr(IIf(NTSCInt(riga("hh_xxtipobf")) = 0, "S", "N")), NTSCStr(riga("hh_tipodocpn")), NTSCInt(riga("hh_contopn")),
														 NTSCDate(riga("hh_xxdatdoc")), NTSCDec(riga("hh_xxtotdoc")), NTSCDate(riga("hh_datregpn")), NTSCInt(riga("hh_numregpn")), Nothing, sMsg) Then
					' A failed table update is only logged, so the loop goes on to the next row.
					Call LogWrite(sMsgErrDett & vbNewLine & "AGGIORNAMENTO FALLITO" & vbNewLine & "Cause errore:" & vbNewLine & sMsg & vbNewLine & vbNewLine, True)
				End If
				iCont = iCont + 1
			Next

			Return True

		Catch ex As Exception
			' No Return follows, so the function returns the Boolean default, False.
			GestErr(ex, Me, "")

		Finally
			ChiudiFileLog()

		End Try

	End Function

	Public Overridable Function TestPreArchivia(ByVal drRow As DataRow, ByRef strErrore As String) As Boolean
		Try
			If oCldCofe.IsRigheOrdineSenzaNumOrdine(NTSCInt(drRow("hh_Id_DatiGenerali"))) Then
				strErrore = "Nel dettaglio dati ordine ci sono delle righe con il campo numero ordine non valorizzato"
				Return False
			End If

			' ToUpper makes the flag check case-insensitive, so a lowercase "s" also requires CIG
			' validation.
			If NTSCStr(drRow("hh_Obbl_Cig")).ToUpper = "S" Then
				If Not oCldCofe.IsCigValidoInRigheOrdine(NTSCInt(drRow("hh_Id_DatiGenerali"))) Then
					strErrore = "Nel dettaglio dati ordine non c'è nessuna riga valorizzata oppure ci sono delle righe senza CIG"
					Return False
				End If
			End If

			Return True

		Catch ex As Exception
			' The function then ends without Return, so it yields False and the message holds the
			' full exception text.
			strErrore = ex.ToString
		End Try

	End Function

End Class

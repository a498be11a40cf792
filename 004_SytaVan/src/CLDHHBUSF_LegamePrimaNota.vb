' Reads and writes the links between journal registrations, identified by company code,
' registration date and registration number, and electronic invoices held in separate database
' tables. Passive invoices are matched either by invoice name plus SDI id or by registration;
' active invoices are matched through the FE_TestMag table and the testmag document header. Every
' method builds SQL text with CStrSQL, CDataSQL and CStr and runs it through the inherited
' OpenRecordset for reads or Execute for writes. A save first stamps the registration on the
' passive invoice, later calls copy IVA register, competence year, description and document
' references onto that row, and unlinking resets them to default values. Errors are reported in
' three ways, depending on the method: False with strErrore, a wrapped exception from GestError,
' or a bare False.
Imports SytaVan.CLN__STD

Partial Public Class CLDHHBUSF
	Inherits CLD__BASE

	''' <summary>
	''' Fills a missing payment code on the due dates of a registration linked to a passive invoice,
	''' using the supplier master record. Each missing piece of data ends with True and leaves
	''' everything unchanged, so False with strErrore means only that an exception occurred.
	''' </summary>
	Public Overridable Function PrimaNota_ValorizzaScadenzaDaXML(ByVal codditt As String _
																 , ByVal datReg As Date _
																 , ByVal numReg As Integer _
																 , ByRef strErrore As String) As Boolean
		Dim strSQL As String = ""
		Dim dtTemp As DataTable = Nothing
		Try

			' This query only checks whether a link exists. Its columns are never read.
			strSQL = "SELECT ie_nome_fattura, ie_id_sdi FROM LANBERIA_FEPA_Fatture " + _
					 " WHERE codditt=" & CStrSQL(codditt) + _
					 "    AND ie_datreg=" & CDataSQL(datReg) + _
					 "    AND ie_numreg=" & CStr(numReg)
			dtTemp = Me.OpenRecordset(strSQL)

			If dtTemp.Rows.Count <= 0 Then
				Return True
			End If

			strSQL = "SELECT sc_codpaga ,sc_conto ,sc_tippaga,sc_codstpg  FROM scaden " + _
					 " WHERE codditt=" & CStrSQL(codditt) + _
					 "    AND sc_datreg=" & CDataSQL(datReg) + _
					 "    AND sc_numreg=" & CStr(numReg)
			dtTemp = Me.OpenRecordset(strSQL)

			If dtTemp.Rows.Count <= 0 Then
				Return True
			End If

			' Values come from the first due-date row only, while the update below writes every
			' due date of the registration that has no payment code yet.
			Dim codPaga As Integer = NTSCInt(dtTemp.Rows(0)("sc_codpaga"))
			Dim tipPaga As Integer = NTSCInt(dtTemp.Rows(0)("sc_tippaga"))
			Dim codStpg As Integer = NTSCInt(dtTemp.Rows(0)("sc_codstpg"))
			Dim conto As Integer = NTSCInt(dtTemp.Rows(0)("sc_conto"))

			' A non-zero code on the first due date is taken to mean the codes are already set.
			' For example, sc_codpaga 0 and sc_conto 4001 lead to reading an_codpag of account
			' 4001 in anagra.
			If codPaga <> 0 Then
				Return True
			End If

			strSQL = "SELECT an_codpag FROM anagra " + _
					 " WHERE codditt=" & CStrSQL(codditt) + _
					 "    AND an_conto=" & CStr(NTSCInt(conto))
			dtTemp = Me.OpenRecordset(strSQL)

			If dtTemp.Rows.Count <= 0 Then
				Return True
			End If

			Dim codPagAnagra As Integer = NTSCInt(dtTemp.Rows(0)("an_codpag"))

			' tabpaga is filtered by payment code alone, with no company condition.
			strSQL = "SELECT tb_tippaga,tb_codstpg FROM tabpaga " + _
					 " WHERE      tb_codpaga=" & CStr(NTSCInt(codPagAnagra))
			dtTemp = Me.OpenRecordset(strSQL)

			If dtTemp.Rows.Count <= 0 Then
				Return True
			End If

			' The master's code is written only when its payment type and stage equal those
			' already on the due date. With tipPaga 1 and codStpg 3, a tabpaga row of 1/3 updates,
			' while 1/4 leaves the due dates untouched. The final condition keeps any due date
			' that already has a code.
			If NTSCInt(dtTemp.Rows(0)("tb_tippaga")) = tipPaga And NTSCInt(dtTemp.Rows(0)("tb_codstpg")) = codStpg Then
				strSQL = "Update scaden set sc_codpaga =" & CStr(codPagAnagra) + _
						 " WHERE codditt=" & CStrSQL(codditt) + _
						 "    AND sc_datreg=" & CDataSQL(datReg) + _
						 "    AND sc_numreg=" & CStr(numReg) + _
						 "    AND (sc_codpaga = 0 OR sc_codpaga IS NULL)"
				Me.Execute(strSQL)
			End If

			Return True
		Catch ex As Exception
			strErrore = ex.ToString
			Return False
		End Try
	End Function

	''' <summary>
	''' Links or unlinks a registration and a passive invoice. When bSalvataggio is True, it stamps
	''' datReg/numReg on the invoice found by name and SDI id and sets ie_legataMano to 'N'.
	''' Otherwise, it finds the invoice by company and registration and resets the registration and
	''' VAT fields. When IsElettrPassivaEsistente is False, it does nothing and returns True.
	''' </summary>
	Public Overridable Function PrimaNota_LegameConFatturaElettrPassiva(ByVal bSalvataggio As Boolean _
																 , ByVal codditt As String _
																 , ByVal datReg As Date _
																 , ByVal numReg As Integer _
																 , ByVal nomeFatturaElettr As String _
																 , ByVal idSdi As String _
																 , ByRef strErrore As String) As Boolean
		Dim strSQL As String = ""
		Try

			If Me.IsElettrPassivaEsistente = False Then
				Return True
			End If

			If bSalvataggio Then
				' The save path matches on invoice name and SDI id only, so codditt takes no part
				' in it.
				strSQL = "UPDATE LANBERIA_FEPA_Fatture SET " + _
							"   ie_legataMano = 'N', ie_datreg = " & CDataSQL(datReg) + _
							", ie_numreg = " & CStr(numReg) + _
							" WHERE ie_nome_fattura = " & CStrSQL(nomeFatturaElettr) + _
							" and ie_id_sdi = " & CStrSQL(idSdi)
				Me.Execute(strSQL)
			Else
				' 1900-01-01 together with number 0 marks an invoice as unlinked. The VAT
				' register, protocol and competence fields are reset in the same statement.
				Dim dataDefault As Date = New Date(1900, 1, 1)
				strSQL = "UPDATE LANBERIA_FEPA_Fatture SET " + _
							"   ie_datreg = " & CDataSQL(dataDefault) + _
							", ie_numreg = 0" + _
							"   ,ie_tregiva = ''" + _
							"   ,ie_nregiva = 0" + _
							"   ,ie_numpro = 0" + _
							"   ,ie_alfpro = ''" + _
							"   ,ie_dtcomiva = " & CDataSQL(dataDefault) + _
							"   ,ie_escomp = 0" + _
							" WHERE ie_datreg = " & CDataSQL(datReg) + _
							" and ie_numreg = " & CStr(numReg) + _
							" and codditt = " & CStrSQL(codditt)
				Me.Execute(strSQL)
			End If

			Return True
		Catch ex As Exception
			strErrore = ex.ToString
			Return False
		End Try
	End Function

	''' <summary>
	''' Creates two views over fetestmag when that table exists and the view does not yet exist. The
	''' active view keeps rows whose tm_tipork is neither '-' nor '+'. The passive view keeps
	''' exactly those two values. Both rename the columns from tm_ to fe_tm_. Because each existence
	''' check runs first, repeated calls are harmless. Any error returns False with no detail.
	''' </summary>
	Public Overridable Function chek_vw_fe_Bus() As Boolean
		Dim strSQL As String = ""
		Try

			' The column list starts as ',' and each column appends ', col as alias', so the text
			' begins with ',,'. Replacing ',,' drops that lead. For example, ",, tm_a as fe_tm_a"
			' becomes " tm_a as fe_tm_a". T-SQL REPLACE changes every 'tm_' inside a name, not
			' only its prefix.
			strSQL = "if exists( select 1 from sysobjects where name like 'fetestmag')   begin       DECLARE @sqlQuery NVARCHAR(MAX) = ',';      If  not exists (select 1 from sysobjects where name like 'LANBERIA_vw_Fe_Attive_fetestmag')           begin            SELECT @sqlQuery =  @sqlQuery + ', ' + COLUMN_NAME+ ' as '+ REPLACe (COLUMN_NAME, 'tm_','fe_tm_')            FROM INFORMATION_SCHEMA.COLUMNS WHERE TABLE_NAME = N'fetestmag'            set @sqlQuery=N'CREATE VIEW [dbo].[LANBERIA_vw_Fe_Attive_fetestmag] as select '+ replace(@sqlQuery, ',,', '')+ ' from fetestmag where tm_tipork <>''-'' and tm_tipork <> ''+'''            Execute sp_executesql @sqlQuery        End End"
			Me.Execute(strSQL)

			strSQL = "if exists( select 1 from sysobjects where name like 'fetestmag')   begin       Declare @sqlQueryPass NVARCHAR(MAX) = ',';       If Not exists(select 1 from sysobjects where name Like 'LANBERIA_vw_Fe_Passive_fetestmag')           begin           Select @sqlQueryPass =  @sqlQueryPass + ', ' + COLUMN_NAME+ ' as '+ REPLACe (COLUMN_NAME, 'tm_','fe_tm_')           FROM INFORMATION_SCHEMA.COLUMNS          WHERE TABLE_NAME = N'fetestmag'           set @sqlQueryPass=N'CREATE VIEW [dbo].[LANBERIA_vw_Fe_Passive_fetestmag] as select '+ replace(@sqlQueryPass, ',,', '')+ ' from fetestmag where tm_tipork =''-'' or tm_tipork = ''+'''           Execute sp_executesql @sqlQueryPass       End  End"
			Me.Execute(strSQL)

			Return True
		Catch ex As Exception
			Return False
		End Try
	End Function

	''' <summary>
	''' Aggiorna il campo ie_contoBus 
	''' </summary>
	''' <param name="codditt"></param>
	''' <param name="nomeFattura"></param>
	''' <param name="idSdi"></param>
	''' <param name="contoNew"></param>
	''' <returns></returns>
	Public Overridable Function updateContoPerFatturaLegataInBusiness(ByVal codditt As String _
																	 , ByVal nomeFattura As String _
																	 , ByVal idSdi As String _
																	 , ByVal contoNew As Integer) As Boolean
		' Stores contoNew in ie_contoBus, but only when the invoice's linked registration has a
		' prinot line on that account. It returns True only when the update ran. It returns False
		' when there is no linked invoice, no matching journal line, or an exception.
		Dim strSQL As String = ""
		Dim dtTemp As DataTable = Nothing
		Try

			' The collation makes the invoice name comparison case-sensitive, so names that differ
			' only in letter case do not match.
			strSQL = "SELECT ie_numreg, ie_datreg FROM LANBERIA_FEPA_Fatture" +
					" WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) + " COLLATE SQL_Latin1_General_CP1_CS_AS " +
					" AND ie_id_sdi=" & CStrSQL(idSdi)
			dtTemp = Me.OpenRecordset(strSQL)

			If dtTemp.Rows.Count > 0 Then
				' verificare se e cambiato il conto ???
				strSQL = " Select * From prinot Where codditt =" & CStrSQL(codditt) & _
					 "And pn_datreg=" & CDataSQL(dtTemp.Rows(0)("ie_datreg")) & _
					 " and pn_numreg=" & CStr(NTSCInt(dtTemp.Rows(0)("ie_numreg"))) & _
					 " And pn_conto =" & CStr(NTSCInt(contoNew))
				dtTemp = Me.OpenRecordset(strSQL)
				If dtTemp.Rows.Count > 0 Then
					strSQL = " update LANBERIA_FEPA_Fatture set ie_contoBus=" & CStr(NTSCInt(contoNew)) & _
						" WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) + " COLLATE SQL_Latin1_General_CP1_CS_AS " + _
						" AND ie_id_sdi=" & CStrSQL(idSdi) & " AND codditt=" & CStrSQL(codditt)
					Me.Execute(strSQL)
					Return True
				End If
			End If

			Return False
		Catch ex As Exception
			Return False
		End Try
	End Function

	Public Overridable Function Prinot_SetDatiRegContByPrinot(ByVal codditt As String _
																 , ByVal datReg As Date _
																 , ByVal numReg As Integer _
																 , ByVal escomp As Integer _
																 , ByVal nomeFatturaElettr As String _
																 , ByVal idSdi As String _
																 , ByRef strErrore As String) As Boolean
		Dim strSQL As String = ""
		Try


			' Writes the competence year only when the row matches both the invoice identity and
			' the given registration. If the link differs, no row changes and the method still
			' returns True.
			strSQL = "UPDATE LANBERIA_FEPA_Fatture SET " + _
						"  ie_escomp = " & escomp & _
						" WHERE  ie_nome_fattura = " & CStrSQL(nomeFatturaElettr) + _
						" and ie_id_sdi = " & CStrSQL(idSdi) + _
						" and ie_datreg = " & CDataSQL(datReg) + _
						" and ie_numreg = " & CStr(numReg) + _
						" and codditt = " & CStrSQL(codditt)

			Me.Execute(strSQL)


			Return True
		Catch ex As Exception
			strErrore = ex.ToString
			Return False
		End Try
	End Function

	Public Overridable Function Prinot_SetDescByPrinot(ByVal codditt As String _
																 , ByVal datReg As Date _
																 , ByVal numReg As Integer _
																 , ByVal descr As String _
																 , ByVal nomeFatturaElettr As String _
																 , ByVal idSdi As String _
																 , ByRef strErrore As String) As Boolean
		Dim strSQL As String = ""
		Try


			' Same matching rule as the competence year update, applied to the journal
			' description. If no row matches, the method still reports True.
			strSQL = "UPDATE LANBERIA_FEPA_Fatture SET " + _
						"  ie_pn_descr = " & CStrSQL(descr) + _
						" WHERE  ie_nome_fattura = " & CStrSQL(nomeFatturaElettr) + _
						" and ie_id_sdi = " & CStrSQL(idSdi) + _
						" and ie_datreg = " & CDataSQL(datReg) + _
						" and ie_numreg = " & CStr(numReg) + _
						" and codditt = " & CStrSQL(codditt)

			Me.Execute(strSQL)


			Return True
		Catch ex As Exception
			strErrore = ex.ToString
			Return False
		End Try
	End Function
	Public Overridable Function Prinot_SetDatiRegIvaByMovIva(ByVal codditt As String _
																 , ByVal datReg As Date _
																 , ByVal numReg As Integer _
																 , ByVal tregiva As String _
																 , ByVal nregiva As Integer _
																 , ByVal numpro As Integer _
																 , ByVal alfpro As String _
																 , ByVal datCompIva As Date _
																 , ByVal nomeFatturaElettr As String _
																 , ByVal idSdi As String _
																 , ByRef strErrore As String) As Boolean
		Dim strSQL As String = ""
		Try


			' Copies the IVA register code and number, the protocol number and suffix, and the VAT
			' competence date onto the linked invoice row. Each condition of the invoice identity
			' and registration must match.
			strSQL = "UPDATE LANBERIA_FEPA_Fatture SET " + _
						"  ie_tregiva = " & CStrSQL(tregiva) + _
						"   ,ie_nregiva = " & nregiva & _
						"   ,ie_numpro = " & numpro & _
						"   ,ie_alfpro = " & CStrSQL(alfpro) + _
						"   ,ie_dtcomiva = " & CDataSQL(datCompIva) + _
						" WHERE  ie_nome_fattura = " & CStrSQL(nomeFatturaElettr) + _
						" and ie_id_sdi = " & CStrSQL(idSdi) + _
						" and ie_datreg = " & CDataSQL(datReg) + _
						" and ie_numreg = " & CStr(numReg) + _
						" and codditt = " & CStrSQL(codditt)

			Me.Execute(strSQL)


			Return True
		Catch ex As Exception
			strErrore = ex.ToString
			Return False
		End Try
	End Function

	''' <summary>
	''' Moves every passive invoice link of the company from the old registration to the new one.
	''' The new registration date also becomes ie_dtcomiva. It returns False with strErrore on an
	''' exception and True after the statement runs.
	''' </summary>
	Public Overridable Function PrimaNota_AggiornaLegameConFatturaElettrPassiva(ByVal codditt As String _
																 , ByVal datReg As Date _
																 , ByVal numReg As Integer _
																 , ByVal datRegNew As Date _
																 , ByVal numRegNew As Integer _
																 , ByRef strErrore As String) As Boolean

		Try

			Dim strSQL As String = String.Format("UPDATE LANBERIA_FEPA_Fatture 
                       SET ie_datreg={0}
                       ,ie_numreg = {1}
                       ,ie_dtcomiva = {2}
                       WHERE ie_datreg={3} and ie_numreg={4} and codditt={5}",
							  CDataSQL(datRegNew), numRegNew, CDataSQL(datRegNew), CDataSQL(datReg), numReg, CStrSQL(codditt))

			Me.Execute(strSQL)

			Return True

		Catch ex As Exception
			strErrore = ex.ToString

		End Try

		Return False

	End Function

	''' <summary>
	''' Verifica che la primanota sia legata ad una fattura elettronica passiva
	''' </summary>
	''' <param name="codditt"></param>
	''' <param name="datReg"></param>
	''' <param name="numReg"></param>
	''' <param name="bLegata"></param>
	''' <returns></returns>
	Public Overridable Function PrimaNota_IsLegataConFattElettrPassiva(ByVal codditt As String _
														, ByVal datReg As Date _
														, ByVal numReg As Integer _
														, ByRef bLegata As Boolean _
														, ByRef nomeFattElettr As String _
														, ByRef idSdi As String) As Boolean

		' Convenience overload that discards the download date by passing Nothing as its output.
		Return Me.PrimaNota_IsLegataConFattElettrPassiva(codditt, datReg, numReg, bLegata, nomeFattElettr, idSdi, Nothing)

	End Function

	''' <summary>
	''' Verifica che la primanota sia legata ad una fattura elettronica passiva
	''' </summary>
	''' <param name="codditt"></param>
	''' <param name="datReg"></param>
	''' <param name="numReg"></param>
	''' <param name="bLegata"></param>
	''' <returns></returns>
	Public Overridable Function PrimaNota_IsLegataConFattElettrPassiva(ByVal codditt As String _
														, ByVal datReg As Date _
														, ByVal numReg As Integer _
														, ByRef bLegata As Boolean _
														, ByRef nomeFattElettr As String _
														, ByRef idSdi As String _
														, ByRef dataScarico As Nullable(Of Date)) As Boolean
		' Clears bLegata, nomeFattElettr and dataScarico, but leaves idSdi as the caller passed it
		' unless a row is found. It returns False only when the passive invoice table is absent.
		' Otherwise it returns True, and bLegata carries the answer. Exceptions are rethrown
		' wrapped through GestError.
		Dim strSQL As String = ""
		Dim dtTemp As DataTable = Nothing
		Try

			bLegata = False
			nomeFattElettr = ""
			dataScarico = Nothing

			If Me.IsElettrPassivaEsistente = False Then
				Return False
			End If
			'Esegue la query
			strSQL = "SELECT ie_nome_fattura, ie_id_sdi, ie_dataScarico FROM LANBERIA_FEPA_Fatture " + _
					 " WHERE codditt=" & CStrSQL(codditt) + _
					 "    AND ie_datreg=" & CDataSQL(datReg) + _
					 "    AND ie_numreg=" & CStr(numReg)
			dtTemp = Me.OpenRecordset(strSQL)

			If dtTemp.Rows.Count > 0 Then
				'Esiste
				bLegata = True
				' When more than one invoice references the registration, only the first row
				' returned is reported.
				nomeFattElettr = NTSCStr(dtTemp.Rows(0)("ie_nome_fattura"))
				idSdi = NTSCStr(dtTemp.Rows(0)("ie_id_sdi"))

				' A NULL download date leaves dataScarico as Nothing instead of converting it.
				If IsDBNull(dtTemp.Rows(0)("ie_dataScarico")) = False Then
					dataScarico = NTSCDate(dtTemp.Rows(0)("ie_dataScarico"))
				End If

			End If

			Return True

		Catch Err As Exception
			Throw New SOLNONEXException(GestError(Err, Me, , oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Realigns the active invoice records after a registration changes. Each FE_TestMag row
	''' pointing at the old registration is moved to the new one. Then, for the given document key,
	''' the registration is overwritten with tm_numregef/tm_datregef from testmag, so the second
	''' step wins for that document.
	''' </summary>
	Public Overridable Function PrimaNota_AggiornaRiferimentiFattElettrAttiva(ByVal codditt As String _
													, ByVal datRegOld As Date _
													, ByVal numRegOld As Integer _
													, ByVal datReg As Date _
													, ByVal numReg As Integer _
													, ByVal tipork As String _
													, ByVal anno As Integer _
													, ByVal serie As String _
													, ByVal numdoc As Integer) As Boolean
		Dim strSQL As String = ""
		Try

			strSQL = " update LANBERIA_FE_TestMag " & _
						" set hh_datregpn = " & CDataSQL(datReg) + " , " +
						 "hh_numregpn = " & CStr(NTSCInt(numReg)) + _
						" where  codditt = " & CStrSQL(codditt) + _
							" and hh_datregpn= " & CDataSQL(datRegOld) + _
						" and hh_numregpn= " & CStr(NTSCInt(numRegOld))
			Me.Execute(strSQL)

			' With numdoc 0 or less, only the old-to-new move runs and testmag is not consulted.
			If numdoc > 0 Then

				'allineo anche i dati di numreg e datreg effettivi in [LANBERIA_FE_TestMag]
				'perchè verranno utlizzati dalle maschera di gestione delle fatture elettr
				'e fare in modo che non sia necessario richiamare DatiFatturaElettAttivaTestMag
				' per mostrar esattamente quello che e presente a database di b.
				strSQL = " update LANBERIA_FE_TestMag " &
						" set hh_numregpn= " & " T.tm_numregef " & _
						" , hh_datregpn=T.tm_datregef" &
						" from  [LANBERIA_FE_TestMag] FE   " &
						" inner Join testmag  T on  " &
						" T.codditt = FE.codditt   " &
						" And T.tm_tipork=FE.hh_tipork_mag  " &
						" And T.tm_anno=FE.hh_anno_mag  " &
						" And T.tm_serie=FE.hh_serie_mag  " &
						" And T.tm_numdoc=FE.hh_numdoc_mag  " &
						" where   FE.hh_tipork_mag =" & CStrSQL(tipork) +
						"  And FE.hh_anno_mag =  " & NTSCInt(anno) &
						"  And FE.hh_serie_mag =" & CStrSQL(serie) +
						"  And FE.hh_numdoc_mag=" & NTSCInt(numdoc) &
						"  and FE.codditt=" & CStrSQL(codditt)
				Me.Execute(strSQL)

			End If


			Return True

		Catch Err As Exception
			Throw New SOLNONEXException(GestError(Err, Me, , oApp.InfoError))
		End Try
	End Function



	''' <summary>
	''' Decides whether a registration belongs to an active e-invoice. It returns True unless an
	''' exception occurs and reports the answer in bLegata. If FE_TestMag does not exist, bLegata
	''' stays False.
	''' </summary>
	Public Overridable Function primanota_islegataconfattelettrattiva(ByVal codditt As String _
													, ByVal datReg As Date _
													, ByVal numReg As Integer _
													, ByRef bLegata As Boolean) As Boolean
		Dim strSQL As String = ""
		Dim dtTemp As DataTable = Nothing
		Try

			bLegata = False

			'Esegue la query

			'prima verifica se la fatt elett attiva è stata definita per b (ha legame con le  myuser obbligatoria)	

			strSQL = "select  OBJECT_ID('dbo.LANBERIA_FE_TestMag', 'U') as xx"

			' OBJECT_ID returns NULL when the user table is missing, so the checks below run only
			' when it exists.
			dtTemp = Me.OpenRecordset(strSQL)

			If dtTemp.Rows.Count > 0 Then
				If Not IsDBNull(dtTemp.Rows(0)("xx")) Then
					'con fatt elettr  attive.
					strSQL = "SELECT * " +
							 " FROM  LANBERIA_FE_TestMag  " +
							 " WHERE codditt=" & CStrSQL(codditt) +
							 "    AND  hh_datregpn=" & CDataSQL(datReg) +
							 "    AND hh_numregpn=" & CStr(numReg)
					dtTemp = Me.OpenRecordset(strSQL)

					If dtTemp.Rows.Count > 0 Then
						'c'e legame in FE_TestMag
						bLegata = True
						Return True
					End If

					' Fallback for rows that are not linked directly. It joins on the
					' hh_tipork/hh_anno/hh_serie/hh_numdoc columns, keeps only rows with
					' hh_xxtipobf above zero, and compares the registration against
					' tm_datregef/tm_numregef of the document.
					strSQL = "select * 	from " & vbCrLf &
						"		LANBERIA_FE_TestMag  SOLNONEX_TM" & vbCrLf &
						"		inner Join testmag TM on  " & vbCrLf &
						"					 SOLNONEX_TM.codditt = TM.codditt" & vbCrLf &
						"					AND SOLNONEX_TM.hh_tipork =TM.tm_tipork" & vbCrLf &
						"					AND SOLNONEX_TM.hh_anno = TM.tm_anno" & vbCrLf &
						"					AND SOLNONEX_TM.hh_serie = TM.tm_serie" & vbCrLf &
						"					AND SOLNONEX_TM.hh_numdoc =TM.tm_numdoc" & vbCrLf &
						"					and SOLNONEX_TM.hh_xxtipobf>0" & vbCrLf &
						"                      WHERE SOLNONEX_TM.codditt=" & CStrSQL(codditt) +
							 "    AND   TM.tm_datregef=" & CDataSQL(datReg) +
							 "    AND TM.tm_numregef =" & CStr(numReg)
					dtTemp = Me.OpenRecordset(strSQL)

					If dtTemp.Rows.Count > 0 Then
						'c'e legame in FE_TestMag
						bLegata = True
					End If
				End If
			End If

			Return True

		Catch Err As Exception
			Throw New SOLNONEXException(GestError(Err, Me, , oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Restituisce la data di scarico dalla tabella di strutturazione delle fatture elettroniche
	''' </summary>
	''' <param name="nomeFattElettr"></param>
	''' <param name="idSdi"></param>
	''' <param name="dataScarico"></param>
	''' <returns></returns>
	Public Overridable Function PrimaNota_GetDataScarico(ByVal nomeFattElettr As String _
														, ByVal idSdi As String _
														, ByRef dataScarico As Nullable(Of Date)) As Boolean

		' Looks up the download date by invoice name and SDI id, without a company filter. The
		' result stays Nothing when no row exists or the value is NULL. Exceptions are rethrown
		' wrapped.
		Dim strSQL As String = ""
		Dim dtTemp As DataTable = Nothing
		Try

			dataScarico = Nothing

			'Esegue la query
			strSQL = "SELECT ie_dataScarico FROM LANBERIA_FEPA_Fatture " + _
					 " WHERE ie_nome_fattura=" & CStrSQL(nomeFattElettr) + _
					 "    AND ie_id_sdi=" & CStrSQL(idSdi)
			dtTemp = Me.OpenRecordset(strSQL)

			If dtTemp.Rows.Count > 0 Then

				If IsDBNull(dtTemp.Rows(0)("ie_dataScarico")) = False Then
					dataScarico = NTSCDate(dtTemp.Rows(0)("ie_dataScarico"))
				End If

			End If

			Return True

		Catch Err As Exception
			Throw New SOLNONEXException(GestError(Err, Me, , oApp.InfoError))
		End Try
	End Function

	''' <summary>
	''' Builds the SET clause only from non-empty arguments. For example, numDoc 12, serieDoc "",
	''' numPar 0 and seriePar "B" give ie_numDocBus = 12, ie_serieParBus = CStrSQL("B"). With every
	''' argument empty, no statement runs and the result is True. It returns False without error
	''' text when the passive table is absent, and calling Trim on a Nothing series ends in the
	''' catch.
	''' </summary>
	Public Overridable Function PrimaNota_AggiornaFRiferimentiDoc(ByVal numDoc As Integer, ByVal serieDoc As String, ByVal numPar As Integer, ByVal seriePar As String, ByVal nomeFatturaElettr As String, ByVal idSdi As String, ByRef strErrore As String) As Boolean
		Dim strSQL As String = ""
		Dim strField As String = ""
		Try

			If Me.IsElettrPassivaEsistente = False Then
				Return False
			End If

			strSQL = "UPDATE LANBERIA_FEPA_Fatture SET "

			If numDoc <> 0 Then
				strField = "ie_numDocBus = " + CStr(numDoc)
			End If
			'Doc
			If serieDoc.Trim <> "" Then

				' A separator is added only once a field is already present, so the list never
				' starts with a comma.
				strField += CStr(IIf(strField.Length > 0, ", ", ""))
				strField += "ie_serieBus = " & CStrSQL(serieDoc)
			End If
			'Par
			If numPar <> 0 Then

				strField += CStr(IIf(strField.Length > 0, ", ", ""))
				strField += "ie_numParBus = " + CStr(numPar)
			End If
			'Par
			If seriePar.Trim <> "" Then

				strField += CStr(IIf(strField.Length > 0, ", ", ""))
				strField += "ie_serieParBus = " & CStrSQL(seriePar)
			End If

			If strField.Length > 0 Then
				strSQL += strField + " WHERE ie_nome_fattura = " & CStrSQL(nomeFatturaElettr) +
					  " And ie_id_sdi = " & CStrSQL(idSdi)

				Me.Execute(strSQL)
			End If


			Return True
		Catch ex As Exception
			strErrore = ex.ToString
			Return False
		End Try
	End Function

	''' <summary>
	''' conto is left unchanged when no invoice row exists, so callers must initialise it. The
	''' method returns False only on an exception.
	''' </summary>
	Public Overridable Function FattElettrPassive_GetConto(ByVal nomeFattura As String _
																 , ByVal idSdi As String _
																 , ByRef conto As Integer) As Boolean
		Dim strSQL As String = ""
		Dim dtTemp As DataTable = Nothing
		Try

			strSQL = "SELECT ie_contoBus FROM LANBERIA_FEPA_Fatture " + _
					 " WHERE ie_nome_fattura=" & CStrSQL(nomeFattura) + _
					 "    AND ie_id_sdi=" & CStrSQL(idSdi)
			dtTemp = Me.OpenRecordset(strSQL)


			If dtTemp.Rows.Count > 0 Then

				conto = NTSCInt(dtTemp.Rows(0)("ie_contoBus"))

			End If


			Return True

		Catch Err As Exception
			Return False
		End Try
	End Function

	''' <param name="lIdDatiGenerali">ID_DatiGenerali della fatt elettr passiva </param>
	''' <param name="dtTemp">resituisce la lista degli allegati trovati</param>
	''' <returns></returns>
	Public Overridable Function FattElettrPassive_GetListaAllegati(ByVal lIdDatiGenerali As String _
																 , ByRef dtTemp As DataTable) As Boolean
		' ID_DatiGenerali is compared as quoted text. On an exception, dtTemp keeps whatever the
		' caller passed in and the method returns False.
		Dim strSQL As String = ""
		Try

			strSQL = "SELECT ID_Allegati, Attachment, NomeAttachment FROM dbo.LANBERIA_FE_Allegati " + _
					 " WHERE ID_DatiGenerali=" & CStrSQL(lIdDatiGenerali)

			dtTemp = Me.OpenRecordset(strSQL)

			Return True

		Catch Err As Exception
			Return False
		End Try
	End Function

	''' <summary>
	''' Restituisce la lista degli allegati aggiuntivi per i documenti: TD24, TD25, TD26, TD27
	''' </summary>
	''' <param name="codditt"></param>
	''' <param name="dr_id_sbd"></param>
	''' <param name="dr_id_nso"></param>
	''' <param name="dtTemp"></param>
	''' <returns></returns>
	Public Overridable Function NSO_GetListaAllegati(ByVal codditt As String _
												, ByVal dr_id_sbd As Integer _
												, ByVal dr_id_nso As Integer _
												, ByRef dtTemp As DataTable) As Boolean

		' Returns every column of the additional document references for the company and both ids,
		' skipping rows with a NULL attachment. Errors return False and leave dtTemp unchanged.
		Dim strSQL As String = ""

		Try

			strSQL = "SELECT * FROM dbo.LANBERIA_NSO_AdditionalDocumentReference " + _
					 " WHERE dr_attachment is not null" +
					 " and  codditt=" & CStrSQL(codditt) +
					 " and dr_id_nso=" & dr_id_nso &
					 " and  dr_id_sbd=" & dr_id_sbd

			dtTemp = Me.OpenRecordset(strSQL)

			Return True

		Catch Err As Exception
			Return False
		End Try
	End Function

End Class

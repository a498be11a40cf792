' Loads the search grid for one import instance by running a single SQL union over
' LANBERIA_FE_Ricerca and filling the caller's DataSet. The first branch covers rows with
' tm_tipobf above zero, joined to testmag and, through the accounting link, to prinot. The second
' covers rows with tm_tipobf zero that carry their own registration data. Both branches fill the
' same display columns, so the grid reads one shape whichever branch a row came from.
Imports System.Data.Common


Partial Public Class CLDQQCOFE
    Inherits CLD__BASE

#Region " Costanti Tabella "


#End Region

#Region "Metodi "

    ''' <summary>
    ''' CLDQQCOFE.ApriRicerca
    ''' </summary>
    Public Overridable Function ApriRicerca(instid As Integer, _
                                             ByRef ds As DataSet, _
                                             ByRef dbConn As DbConnection, ByVal InizioNumMagChekDataDoc As Boolean, ByVal strParFe_DataInizioNumMagPn As Date) As Boolean

        Dim cSqlstr As String  'stringa generica

        ' Holds the SQL expression that is compared with the start date to decide whether
        ' TD16–TD19 documents take their numbering from prinot.
        Dim strCheckDataprinot As String

        ' With the flag True, each document's own date is tested: a document dated before
        ' strParFe_DataInizioNumMagPn keeps the testmag series, number and date.
        strCheckDataprinot = "TM.tm_datdoc"
        If InizioNumMagChekDataDoc = False Then
            ' With the flag False, the current server date is tested instead, so once today
            ' reaches the start date every TD16–TD19 row in the first branch switches to prinot
            ' numbering, whatever its document date.
            strCheckDataprinot = " GETDATE()  "

        End If

        Try 'Inizio Try principale

            ' In the first branch, a qualifying row uses the prinot values, and isnull falls back
            ' to testmag when no registration matched. The displayed account and name prefer
            ' hh_contoCedPrest whenever it is non-zero. xx_tipork shows 'Integrazione' only when
            ' hh_tipork is '2'. The alias AN2 joins only for a positive hh_contoCedPrest, so AN2
            ' columns are null otherwise.
            cSqlstr = "select * from (
                    SELECT
						Case when hh_TD in ('TD16','td17','td18','td19') and " & strCheckDataprinot & ">=" & CLN__STD.CDataSQL(strParFe_DataInizioNumMagPn) & " then 
                            isnull(prinot.pn_alfdoc, TM.tm_serie   )
                            else
                            TM.tm_serie   
                        END as tm_serie_xml,
				        Case when hh_TD in ('TD16','td17','td18','td19') and " & strCheckDataprinot & ">=" & CLN__STD.CDataSQL(strParFe_DataInizioNumMagPn) & " then 
                            isnull(prinot.pn_numdoc, TM.tm_numdoc  )
                            else
                            TM.tm_numdoc   
                        END as tm_numdoc_xml,
            			Case when hh_TD in ('TD16','td17','td18','td19') and " & strCheckDataprinot & ">=" & CLN__STD.CDataSQL(strParFe_DataInizioNumMagPn) & " then  
                            isnull(prinot.pn_datreg, TM.tm_datdoc  )
                            else
                            TM.tm_datdoc   
                            END as tm_datadoc_xml,

					     CASE
                            WHEN hh_contoCedPrest <> 0 
                              THEN hh_contoCedPrest
                              ELSE F.Tm_Conto
	                        END as Tm_ContoVisualizzato ,
					      CASE
                            WHEN hh_contoCedPrest <> 0 
                              THEN AN2.an_descr1 
                              ELSE AN.an_descr1
	                        END as xx_ragsocVisualizzato ,
					
                        CASE 
		                    WHEN tp.hh_tipork = '2'
			                    AND hh_TD IN ('TD16', 'TD17', 'TD18', 'TD19')
			                    THEN 'Integrazione'
		                    ELSE TP.hh_descr
		                    END AS xx_tipork
	                    ,F.*
	                    ,TM.tm_totdoc AS xx_totale
	                    ,AN.an_descr1 AS xx_ragsoc
	                    ,AN.an_codfis AS xx_codfisc
	                    ,AN.an_pariva AS xx_pariva
	                    ,BF.tb_destpbf AS xx_tipobf
                    FROM LANBERIA_FE_Ricerca F
                    LEFT JOIN anagra AN ON F.codditt = an.codditt
	                    AND F.tm_conto = an.an_conto
                    LEFT JOIN anagra AN2 ON F.codditt = an2.codditt
	                    AND F.hh_contoCedPrest = an2.an_conto
	                    AND hh_contoCedPrest>0

                    INNER JOIN testmag AS TM ON F.codditt = TM.codditt
	                    AND F.tm_tipork = TM.tm_tipork

	                    AND F.tm_anno = TM.tm_anno"

            ' Series and number complete the testmag key together with company, type and year; the
            ' inner join drops search rows with no matching testmag document.
            cSqlstr = cSqlstr + "  AND F.tm_serie = TM.tm_serie"
            cSqlstr = cSqlstr + "  AND F.tm_numdoc = TM.tm_numdoc "


            cSqlstr = cSqlstr + "                    LEFT JOIN tabtpbf AS BF ON F.codditt = BF.codditt
	                    AND F.tm_tipobf = BF.tb_codtpbf
                    LEFT JOIN LANBERIA_FE_TabTipork AS TP ON F.hh_tipoDoc = tp.hh_tipork
                LEFT OUTER JOIN dbo.prinot                          
		                ON TM.codditt = dbo.prinot.codditt 
		                AND TM.tm_datregef = dbo.prinot.pn_datreg 
		                AND TM.tm_numregef = dbo.prinot.pn_numreg
		               and pn_riga=1
                    WHERE F.tm_instid = " & instid & "and F.tm_tipobf>0
                    
                    UNION ALL

                    SELECT 
                          F.tm_serie as tm_serie_xml,				  
            F.tm_numdoc as  tm_numdoc_xml,			
            F.tm_datdoc as tm_datadoc_xml,
                        CASE
                            WHEN hh_contoCedPrest <> 0 
                              THEN hh_contoCedPrest
                              ELSE F.Tm_Conto
	                        END as Tm_ContoVisualizzato ,
					      CASE
                            WHEN hh_contoCedPrest <> 0 
                              THEN AN2.an_descr1 
                              ELSE AN.an_descr1
	                        END as xx_ragsocVisualizzato ,
					

                       CASE 
		                    WHEN hh_TD IN ('TD16', 'TD17', 'TD18', 'TD19')
			                    THEN 'Integrazione'
		                    ELSE TP.hh_descr
		                    END AS xx_tipork
	                    ,F.*
	                    ,hh_totaledoc AS xx_totale
	                    ,AN.an_descr1 AS xx_ragsoc
	                    ,AN.an_codfis AS xx_codfisc
	                    ,AN.an_pariva AS xx_pariva
	                    ,BF.tb_destpbf AS xx_tipobf
                    FROM LANBERIA_FE_Ricerca F
                    LEFT JOIN anagra AN ON F.codditt = an.codditt
	                    AND F.tm_conto = an.an_conto
                    LEFT JOIN anagra AN2 ON F.codditt = an2.codditt
	                    AND F.hh_contoCedPrest = an2.an_conto
	                    AND hh_contoCedPrest>0
                    LEFT JOIN tabtpbf AS BF ON F.codditt = BF.codditt
	                    AND F.tm_tipobf = BF.tb_codtpbf
                    LEFT JOIN LANBERIA_FE_TabTipork AS TP ON F.hh_tipoDoc = tp.hh_tipork
                    WHERE F.tm_instid = " & instid & "
	                    AND F.hh_TD IN ('TD16', 'TD17', 'TD18', 'TD19','TD08')
	                    AND hh_contoCedPrest <> 0
	                    AND hh_numreg <> 0
	                    AND isnull(hh_datreg, 0) <> 0   and F.tm_tipobf=0
) as a
order by hh_td,tm_serie ,tm_numdoc,tm_datdoc"

            ' The result goes into ds under the DT_IMPORT_RICERCA table name, through dbConn,
            ' which the caller supplies.
            OpenRecordset(cSqlstr, CLE__APP.DBTIPO.IMPORT_RICERCA, DT_IMPORT_RICERCA, ds, dbConn)
            ' Set only after the load returns, so any exception leaves the function's default
            ' value False.
            ApriRicerca = True

        Catch ex As Exception

            ' Errors are passed to the shared handler rather than rethrown, so callers must check
            ' the return value.
            CLN__STD.GestErr(ex, Me, "")

        End Try

    End Function
#End Region

End Class

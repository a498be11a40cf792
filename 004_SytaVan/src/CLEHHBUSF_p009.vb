' Members of CLEHHBUSF that 009 (mass registration of received invoices) calls and no file of the class declares.
Partial Public Class CLEHHBUSF

    ' The CA-DC analytic lines of a counterpart line of the journal entry being built (009): each pair of the
    ' model's counterpart (RigheCADC, from FaepCADC_PrimaNota_GetRigheCADC) becomes two rows of PRIANA2,
    ' linked to the entry (date, number) and to its last PRINOT line, with the open item of the document;
    ' Riga1 on the analytic account, Riga2 on the CG account. Only the columns the table has are written.
    Public Overridable Function FaepCADC_CompilaCgPrinPriana2(ByVal strSegnoCf As String, ByVal dtDataReg As Date, ByVal nNumReg As Integer,
                                                              ByVal dtDataDoc As Date, ByVal nNumPar As Integer, ByVal strSeriePar As String,
                                                              ByVal oControp As FAEP_ModelloContropartita, ByRef dsPrin As DataSet,
                                                              ByRef strMsgError As String) As Boolean
        strMsgError = ""
        Try
            If dsPrin Is Nothing OrElse Not dsPrin.Tables.Contains("PRIANA2") Then
                strMsgError = "Tabella PRIANA2 non disponibile nella registrazione."
                Return False
            End If
            Dim dttPriana2 As DataTable = dsPrin.Tables("PRIANA2")
            Dim dttPrinot As DataTable = dsPrin.Tables("PRINOT")
            Dim nRigaPN As Integer = 0
            If dttPrinot IsNot Nothing AndAlso dttPrinot.Rows.Count > 0 Then nRigaPN = NTSCInt(dttPrinot.Rows(dttPrinot.Rows.Count - 1)("pn_riga"))
            Dim nProgr As Integer = -1
            For Each oPair As FAEP_RigaCADC In oControp.RigheCADC
                For Each oRiga As FAEP_CADC_RigaX In {oPair.Riga1, oPair.Riga2}
                    If oRiga Is Nothing Then Continue For
                    nProgr = PrimaNota_NuovoProgCA(nProgr)
                    Dim dtr As DataRow = dttPriana2.NewRow
                    Dim valori As New Dictionary(Of String, Object) From {
                        {"codditt", strDittaCorrente}, {"pa_progr", nProgr}, {"pa_datreg", dtDataReg}, {"pa_numreg", nNumReg}, {"pa_riga", nRigaPN},
                        {"pa_escomp", dtDataReg.Year}, {"pa_darave", If(String.IsNullOrEmpty(oRiga.FlgDarAve), strSegnoCf, oRiga.FlgDarAve)},
                        {"pa_caucaca", oRiga.CauCA}, {"pa_conto", oRiga.ContoCA}, {"pa_contocg", oRiga.ContoCG}, {"pa_codcena", oRiga.CodCena},
                        {"pa_commeca", oRiga.Commessa}, {"pa_codcfam", If(String.IsNullOrEmpty(oRiga.CodFamiglia), " ", oRiga.CodFamiglia)},
                        {"pa_coddivi", oRiga.CodDivi}, {"pa_codstab", oRiga.CodStab}, {"pa_codart", If(String.IsNullOrEmpty(oRiga.CodArt), " ", oRiga.CodArt)},
                        {"pa_codcli", oRiga.CodCli}, {"pa_perc", oRiga.Perc}, {"pa_quant", oRiga.Qta}, {"pa_importo", oRiga.Importo},
                        {"pa_datini", oControp.InizioPeriodo}, {"pa_datfin", oControp.FinePeriodo}, {"pa_datdoc", dtDataDoc},
                        {"pa_numpar", nNumPar}, {"pa_alfpar", If(String.IsNullOrEmpty(strSeriePar), " ", strSeriePar)}, {"pa_origine", "C"}}
                    For Each kv As KeyValuePair(Of String, Object) In valori
                        If dttPriana2.Columns.Contains(kv.Key) Then dtr(kv.Key) = kv.Value
                    Next
                    dttPriana2.Rows.Add(dtr)
                Next
            Next
            Return True
        Catch ex As Exception
            strMsgError = "Modulo:" & Me.GetType().ToString() & " - Metodo:" & System.Reflection.MethodBase.GetCurrentMethod().Name & " - Error:" & ex.Message
            Return False
        End Try
    End Function

End Class

' Members of CLEHHBUSF that its files and the plug-ins call and no file of the class declares.
Partial Public Class CLEHHBUSF

    ' The guard at the top of each job (Me("<job>"), Me.IsEnabled("<job>")): the job runs only when the
    ' archive integration is active (Test_BusinessFile) and the SDK object is made with its module check
    ' (IstanziaOggettoSdk); the jobs use objSdk right after it.
    Default Public ReadOnly Property Item(ByVal strMetodo As String) As Boolean
        Get
            Return IsEnabled(strMetodo)
        End Get
    End Property

    Public Overridable Function IsEnabled(ByVal strMetodo As String) As Boolean
        If Not Test_BusinessFile(strMetodo) Then Return False
        Return IstanziaOggettoSdk()
    End Function

    ' The same guard under the names some files call it by.
    Public Overridable Function EventoPossibile(ByVal strMetodo As String) As Boolean
        Return IsEnabled(strMetodo)
    End Function

    Public Overridable Function IsFunctionEnabled(ByVal strMetodo As String) As Boolean
        Return IsEnabled(strMetodo)
    End Function

    Public Overridable Function Localization(ByVal strMetodo As String) As Boolean
        Return IsEnabled(strMetodo)
    End Function

    Public Overridable Function TestImpostazioni_AbilitazioneMetodo(ByVal strMetodo As String) As Boolean
        Return IsEnabled(strMetodo)
    End Function

    ' Events of the jobs that run from the workflow side: possible when the integration is active.
    Public Overridable Function WorkFlow_TestEventiBusinessFilePossibili() As Boolean
        Return Test_BusinessFile()
    End Function

    ' Renames a received e-invoice's XML in the archive (019's fix of names stored with ".xml").
    Public Overridable Function FattElettr_RemoveExtFromFePaXmlName(ByVal xmlName As String, ByVal xmlNewName As String, ByRef strErrori As String) As Boolean
        If Not Me("FattElettr_RemoveExtFromFePaXmlName") Then
            strErrori = "Modulo integrazione con Business non presente in BusinessFile"
            Return False
        End If
        Return objSdk.RemoveExtFromFePaXmlName(oApp.Db.Nome, strDittaCorrente, oApp.User.Nome, xmlName, xmlNewName, strErrori)
    End Function

    ' Test_BusinessFile for the named job (CLEHHBUSF_PrimaNotaControlli.vb): the same check, the name goes to the log when it fails.
    Public Overridable Function Test_BusinessFile(ByVal strMetodo As String) As Boolean
        If Test_BusinessFile() Then Return True
        CLN__STD.WriteLog("", "CLEHHBUSF." & strMetodo & ": archive integration not active")
        Return False
    End Function

    ' Called by 009 on the entity; the work is the data class's, for the current company.
    Public Overridable Function PrimaNota_GetDataReg(ByVal strDataRicezione As String, ByVal nCodModello As Integer, ByRef msgError As String) As Date
        Return ocldHhBusF.PrimaNota_GetDataReg(strDittaCorrente, strDataRicezione, nCodModello, msgError)
    End Function

    Public Overridable Function FaepCADC_IsModuloCADC_Escomp_Attivo(ByVal strDitta As String, ByVal dtDatReg As Date, ByRef strMsgError As String) As Boolean
        Return ocldHhBusF.FaepCADC_IsModuloCADC_Escomp_Attivo(strDitta, dtDatReg, strMsgError)
    End Function

    Public Overridable Function PrimaNota_NuovoProgCA(ByVal nProgr As Integer) As Integer
        Return ocldHhBusF.PrimaNota_NuovoProgCA(strDittaCorrente, nProgr)
    End Function

    ' Fields of the received e-invoice XML that 024 offers for the series and the number (the SDK's lists).
    Public Overridable Function BF_Get_FE_Campi_XML_Serie() As DataTable
        Return Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk.Get_FE_Campi_XML_Serie()
    End Function

    Public Overridable Function BF_Get_FE_Campi_XML_Numero() As DataTable
        Return Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk.Get_FE_Campi_XML_Numero()
    End Function

    ' Renames a table read as strNomeTabella (TESTORD, MOVMAG...) to the shared name (TESTA/CORPO) and its
    ' columns from strPrefisso (td_, mm_...) to strNuovoPrefisso (et_/ec_), so that one key builder serves them.
    Public Overridable Function CambiaPrefissoCampiDatatable(ByRef dt As DataTable, ByVal strNomeTabella As String, ByVal strNuovoNome As String,
                                                             ByVal strPrefisso As String, ByVal strNuovoPrefisso As String) As Boolean
        Try
            If dt Is Nothing Then Return False
            If dt.TableName = "" OrElse String.Equals(dt.TableName, strNomeTabella, StringComparison.OrdinalIgnoreCase) Then dt.TableName = strNuovoNome
            For Each col As DataColumn In dt.Columns
                If col.ColumnName.StartsWith(strPrefisso, StringComparison.OrdinalIgnoreCase) Then
                    Dim strNuovo As String = strNuovoPrefisso & col.ColumnName.Substring(strPrefisso.Length)
                    If Not dt.Columns.Contains(strNuovo) Then col.ColumnName = strNuovo
                End If
            Next
            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

    Public Overridable Function FaepCADC_GetPdcCgDittaCorrente(ByVal strDitta As String, ByRef strPdcCg As String, ByRef strMsgError As String) As Boolean
        Return ocldHhBusF.FaepCADC_GetPdcCgDittaCorrente(strDitta, strPdcCg, strMsgError)
    End Function

    ' The CRM actions' archiving jobs (CLEHHBUSF_InsertXML.vb) run only when the archive integration is active.
    Public Overridable Function CountFunzionalita() As Boolean
        Return Test_BusinessFile("CountFunzionalita")
    End Function

    ' CA-DC lookups of the journal models (CLEHHBUSF_ModelloRegistrazione.vb, 009, 021): the data class's, for the given company.
    Public Overridable Function FaepCADC_GetPdcCaDcDittaCorrente(ByVal strDitta As String, ByRef strPdcCaDc As String, ByRef strMsgError As String) As Boolean
        Return ocldHhBusF.FaepCADC_GetPdcCaDcDittaCorrente(strDitta, strPdcCaDc, strMsgError)
    End Function

    ' The analytic accounting in use for the current company (009, 021): "CADC" when its current financial year keeps
    ' the analytic double entry (TABESCO.tb_gestcadp), else none ("").
    Public Overridable Function FaepCADC_LeggiAbilitazioneCA(ByRef strModuloCA_Attivo As String, ByRef strMsgError As String) As Boolean
        strModuloCA_Attivo = ""
        Dim bCADC As Boolean = ocldHhBusF.FaepCADC_IsModuloCADC_Escomp_Attivo(strDittaCorrente, Date.Today, strMsgError)
        If strMsgError <> "" Then Return False
        If bCADC Then strModuloCA_Attivo = TipoCaAttivaCADC
        Return True
    End Function

    ' The analytic causale of a CG causale; the same for either sign of the customer/supplier account.
    Public Overridable Function FaepCADC_GetCauCaCaDcDaCauCG(ByVal nCodCauCG As Integer, ByVal strSegnoContoCF As String, ByRef nCauCA As Integer, ByRef strMsgError As String) As Boolean
        Return ocldHhBusF.FaepCADC_GetCauCaCaDcDaCauCG(strDittaCorrente, nCodCauCG, nCauCA, strMsgError)
    End Function

    ' The analytic pairs of a counterpart line: for each analytic account (the counterpart's own, else those of
    ' the host's split of its CG account, anacent2) Riga1 books the amount's share on the analytic account
    ' opposite the customer/supplier account, Riga2 balances it on the CG account with the same sign as that.
    ' False when there is no analytic account for the line.
    Public Overridable Function FaepCADC_PrimaNota_GetRigheCADC(ByVal strDitta As String, ByVal strPdcCg As String, ByVal strPdcCaDc As String,
                                                             ByVal oControp As FAEP_ModelloContropartita, ByVal nContoCF As Integer,
                                                             ByVal strSegnoContoCF As String, ByVal nCauCA As Integer,
                                                             ByRef listaRigheCADC As List(Of RigaCADC),
                                                             ByVal strRichDocPag As String, ByVal strRichDocCpCa As String) As Boolean
        Dim msgError As String = ""
        Try
            If listaRigheCADC Is Nothing Then listaRigheCADC = New List(Of RigaCADC)
            Dim conti As New List(Of Integer)
            If oControp.ContoCA <> 0 Then
                conti.Add(oControp.ContoCA)
            Else
                Dim dtt As DataTable = Nothing
                If Not ocldHhBusF.FaepCADC_GetContoCaFromRipartiz(strDitta, oControp.Codice, strPdcCg, strPdcCaDc, dtt, msgError) Then
                    Throw New Exception(msgError)
                End If
                For Each dtr As DataRow In dtt.Rows
                    conti.Add(NTSCInt(dtr("anc2_contoca")))
                Next
            End If
            If conti.Count = 0 Then Return False

            Dim strSegnoCA As String = If(strSegnoContoCF = "A", "D", "A")
            Dim nCausale As Integer = If(oControp.CADC_CauCA <> 0, oControp.CADC_CauCA, nCauCA)
            Dim decPerc As Decimal = Math.Round(100D / conti.Count, 2)
            Dim decResiduo As Decimal = oControp.Importo
            For i As Integer = 0 To conti.Count - 1
                Dim decImporto As Decimal = If(i = conti.Count - 1, decResiduo, Math.Round(oControp.Importo * decPerc / 100D, 2))
                decResiduo -= decImporto
                Dim riga1 As New RigaCADCx With {.FlgDarAve = strSegnoCA, .CodCauCA = nCausale, .ContoCA = conti(i),
                                                 .CodCena = oControp.CentroDiCosto, .CodCommessa = oControp.Commessa,
                                                 .CodFamiglia = If(String.IsNullOrEmpty(oControp.Famiglia), " ", oControp.Famiglia),
                                                 .CodDivi = oControp.CADC_Divi, .CodStab = oControp.CADC_Stab,
                                                 .CodArt = If(String.IsNullOrEmpty(oControp.CADC_Art), " ", oControp.CADC_Art),
                                                 .CodCli = oControp.CADC_Cli, .Importo = decImporto, .Perc = decPerc,
                                                 .RichiestaDate = oControp.RichiestaDate}
                Dim riga2 As RigaCADCx = CType(riga1.Clone(), RigaCADCx)
                riga2.FlgDarAve = strSegnoContoCF
                riga2.ContoCG = oControp.Codice
                listaRigheCADC.Add(New RigaCADC With {.Riga1 = riga1, .Riga2 = riga2})
            Next
            Return True
        Catch ex As Exception
            GestException(ex)
            Return False
        End Try
    End Function

End Class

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

    ' Test_BusinessFile for the named job (CLEHHBUSF.18.vb): the same check, the name goes to the log when it fails.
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

End Class

' The suite's helper entity BEQQAGDB (CLEQQAGDB), which CLEHHBUSF loads: it brings the company's ERP database up to
' the release of the integration update shipped beside the programs (AggBusiness\) and checks the plug-in assemblies.
Imports System.IO
Imports System.Data.SqlClient
Imports Lanveren.BusinessObject.GestoreFramework
Imports Lanveren.BusinessObject.Utilities.Utility

Public Class CLEQQAGDB
    Inherits CLE__BASN

    ' Reads the company's release (LANBERIA_FE_Release) and the one the update brings (its highest "ordine"); when the
    ' company's is older, runs the update on the company's database through the integration's runner. True if it updated.
    Public Overridable Function AggiornaDatabase(ByRef lProgReleaseAzienda As Integer, ByRef lProgReleaseDll As Integer) As Boolean
        Dim strErrore As String = ""
        lProgReleaseDll = ClsBusConnessioni.GetIndexFileAggiornamentoBusiness(strErrore)
        If lProgReleaseDll < 0 Then Throw New NTSException(strErrore)
        ' The runner works on the core library's current connection: it points at the company's database meanwhile.
        Dim csb As New SqlConnectionStringBuilder(oApp.ConnectionString)
        ClsSecurityDB.SetDbBackUp(csb.DataSource, csb.InitialCatalog, csb.UserID, csb.Password, "SQLSERVER")
        Try
            lProgReleaseAzienda = Lanveren.Model.DB.BUS_Connessioni.GetMaxOrdineBusness("")
            If lProgReleaseAzienda >= lProgReleaseDll Then Return False
            If Not New ClsBusConnessioni().AggiornamentoBusiness("", False, False, strErrore) Then Throw New NTSException(strErrore)
            Return True
        Finally
            ClsSecurityDB.ResetDbBackUp()
        End Try
    End Function

    ' Gives the company the e-invoice parameters (LANBERIA_FE_Parametri) that the update brings as rows of no company
    ' ('') and the company lacks, so the consoles' parameter reads and writes find its rows. True if it added any.
    Public Overridable Function AggiornaParametriFe(ByVal codditt As String) As Boolean
        Dim cmd As New SqlCommand("INSERT INTO LANBERIA_FE_Parametri (codditt, hh_anno, hh_codice, hh_valore, hh_descrizione, hh_gruppo) " &
                                  "SELECT @codditt, t.hh_anno, t.hh_codice, t.hh_valore, t.hh_descrizione, t.hh_gruppo FROM LANBERIA_FE_Parametri t " &
                                  "WHERE t.codditt = '' AND NOT EXISTS (SELECT 1 FROM LANBERIA_FE_Parametri p WHERE p.codditt = @codditt AND p.hh_codice = t.hh_codice)")
        cmd.Parameters.AddWithValue("@codditt", codditt)
        Return ocldBase.ExecuteSP(cmd) > 0
    End Function

    ' True when the assembly in the program folder is newer than the running one: its version is returned
    ' and a restart is asked for.
    Public Overridable Function VerificaVersioneDll(ByVal strNomeDll As String, ByVal strVersioneDll As String, ByRef strNuovaVersioneDll As String, ByRef bEseguiRiavvio As Boolean) As Boolean
        bEseguiRiavvio = False
        strNuovaVersioneDll = strVersioneDll
        If oApp Is Nothing OrElse String.IsNullOrEmpty(strNomeDll) Then Return False
        Dim strFile As String = Path.Combine(oApp.NetDir, strNomeDll)
        If Not File.Exists(strFile) Then Return False
        Dim vFile As Version = Nothing
        Dim vRun As Version = Nothing
        If Not Version.TryParse(FileVersionInfo.GetVersionInfo(strFile).FileVersion, vFile) Then Return False
        If Not Version.TryParse(strVersioneDll, vRun) OrElse vFile <= vRun Then Return False
        strNuovaVersioneDll = vFile.ToString()
        bEseguiRiavvio = True
        Return True
    End Function

End Class

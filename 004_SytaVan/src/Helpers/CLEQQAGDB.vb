' Stands in for the host's helper entity BEQQAGDB (CLEQQAGDB), not part of this code: the update of the
' ERP-side objects of the integration and of the plug-in assemblies before the archive is used.
Imports System.IO

Public Class CLEQQAGDB
    Inherits CLE__BASN

    ' Updates the company database when its release is older than the assemblies' one. The ERP-side update
    ' files are not shipped with this stand-in: it logs the difference and reports that nothing was updated.
    Public Overridable Function AggiornaDatabase(ByRef lProgReleaseAzienda As Integer, ByRef lProgReleaseDll As Integer) As Boolean
        If lProgReleaseAzienda >= lProgReleaseDll Then Return False
        CLN__STD.WriteLog("", "CLEQQAGDB: company release " & lProgReleaseAzienda & " older than " & lProgReleaseDll & ", no update files to run")
        Return False
    End Function

    ' Updates the e-invoice parameters of the company from the update files; none are shipped (see above).
    Public Overridable Function AggiornaParametriFe(ByVal codditt As String) As Boolean
        CLN__STD.WriteLog("", "CLEQQAGDB: no e-invoice parameter update for company " & codditt)
        Return False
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

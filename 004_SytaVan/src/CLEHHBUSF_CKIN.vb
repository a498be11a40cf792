' The integration check of 020 (FRMQQCKIN/CLEQQCKIN) asks CLEHHBUSF for these; none of its files declares them.
' Each one answers from the SDK object (IstanziaOggettoSdk, with its checks) or from the archive's connection.
Imports System.Data.SqlClient

Partial Public Class CLEHHBUSF

    ' Version of the SDK assembly the integration runs on.
    Public Overridable Function CKIN_GetBfVer() As String
        Return GetType(Lanveren.Sdk.IntegrazioneSdk.ClsIntegrazioneSdk).Assembly.GetName().Version.ToString()
    End Function

    Public Overridable Function CKIN_IstanziaOggettoSdk() As Boolean
        Return IstanziaOggettoSdk()
    End Function

    ' Server and database of the archive's connection, and whether it opens.
    Public Overridable Function CKIN_GetBfDbInfo(ByVal strBusAzDbName As String, ByRef strSqlIstanceName As String, ByRef strSqlDbName As String,
                                                 ByRef bSqlConnOk As Boolean, ByRef strMsgErr As String) As Boolean
        bSqlConnOk = False
        strMsgErr = ""
        Try
            If Not CKIN_IstanziaOggettoSdk() Then
                strMsgErr = "Oggetto Sdk non istanziato"
                Return False
            End If
            Dim csb As New SqlConnectionStringBuilder(TnetSql.ConnectionString)
            strSqlIstanceName = csb.DataSource
            strSqlDbName = csb.InitialCatalog
            Using conn As New SqlConnection(csb.ConnectionString)
                conn.Open()
                bSqlConnOk = True
            End Using
            Return True
        Catch ex As Exception
            strMsgErr = ex.Message
            Return False
        End Try
    End Function

    ' The archive's connections to the ERP databases.
    Public Overridable Function CKIN_GetBusConnPath(ByRef dttBusConnessioni As DataTable, ByRef strMsgErr As String) As Boolean
        If Not CKIN_IstanziaOggettoSdk() Then Return False
        Return objSdk.CKIN_GetBUS_AllConnessioniDettagliate(dttBusConnessioni, strMsgErr)
    End Function

    Public Overridable Function CKIN_GetDittaBfByDittaBus(ByVal codiceAzBus As String, ByVal codiceDittaBus As String, ByRef nomeDittaBF As String, ByRef strMsgErr As String) As Boolean
        If Not CKIN_IstanziaOggettoSdk() Then Return False
        Return objSdk.CKIN_GetDittaBfByDittaBus(codiceAzBus, codiceDittaBus, nomeDittaBF, strMsgErr)
    End Function

    Public Overridable Function CKIN_GetUtenteBfByUtenteBus(ByVal utenteBus As String, ByRef utenteBF As String, ByRef strMsgErr As String) As Boolean
        If Not CKIN_IstanziaOggettoSdk() Then Return False
        Return objSdk.CKIN_GetUtenteBfByUtenteBus(utenteBus, utenteBF, strMsgErr)
    End Function

    ' The check table that 020 wrote in the ERP database, read back through the archive.
    Public Overridable Function CKIN_GetBusTabCheck(ByVal codDbBusiness As String, ByVal tabName As String, ByRef dttTabCheck As DataTable, ByRef strMsgErr As String) As Boolean
        If Not CKIN_IstanziaOggettoSdk() Then Return False
        Return objSdk.CKIN_GetBusTabCheck(codDbBusiness, tabName, dttTabCheck, strMsgErr)
    End Function

End Class

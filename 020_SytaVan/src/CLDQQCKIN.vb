Imports System.Data.Common
Imports System.Data.SqlClient

''' <summary>
''' Data class of CLEQQCKIN (integration check): the work table through which the check proves
''' that the ERP and the archive reach the same ERP database (company database, or the process
''' archive one when bDbBusIsArcProc). CLE__BASE.Init loads it from BDQQCKIN by name. Written from
''' the calls of CLEQQCKIN.
''' </summary>
Public Class CLDQQCKIN
	Inherits CLD__BASE

	Private Shared Function TipoDb(ByVal bDbBusIsArcProc As Boolean) As CLE__APP.DBTIPO
		Return If(bDbBusIsArcProc, CLE__APP.DBTIPO.DBPRC, CLE__APP.DBTIPO.DBAZI)
	End Function

	''' <summary>Creates the work table (DbName, DataOra, RandomID) when it is not there.</summary>
	Public Overridable Function CKIN_TabCheckCreate(ByVal strTabName As String, ByVal bDbBusIsArcProc As Boolean) As Boolean
		Try
			If OpenRecordset("SELECT name FROM sys.tables WHERE name = " & CLN__STD.CStrSQL(strTabName), TipoDb(bDbBusIsArcProc)).Rows.Count = 0 Then
				Execute("CREATE TABLE " & strTabName & " (DbName varchar(255) NOT NULL, DataOra varchar(20) NOT NULL, RandomID varchar(50) NOT NULL)", TipoDb(bDbBusIsArcProc))
			End If
			Return True
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
			Return False
		End Try
	End Function

	''' <summary>Writes the check row: database name, time stamp and random id.</summary>
	Public Overridable Function CKIN_TabCheckUpdate(ByVal strTabName As String, ByVal strDbName As String, ByVal strDataOra As String, ByVal strRandomID As String, ByVal bDbBusIsArcProc As Boolean) As Boolean
		Try
			Using dbConn As DbConnection = ApriDB(TipoDb(bDbBusIsArcProc))
				If dbConn.State <> ConnectionState.Open Then dbConn.Open()
				Using cmd As New SqlCommand("INSERT INTO " & strTabName & " (DbName, DataOra, RandomID) VALUES (@DbName, @DataOra, @RandomID)", CType(dbConn, SqlConnection))
					cmd.Parameters.AddWithValue("@DbName", strDbName)
					cmd.Parameters.AddWithValue("@DataOra", strDataOra)
					cmd.Parameters.AddWithValue("@RandomID", strRandomID)
					cmd.ExecuteNonQuery()
				End Using
			End Using
			Return True
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
			Return False
		End Try
	End Function

	Public Overridable Function CKIN_TabCheckDelete(ByVal strTabName As String, ByVal bDbBusIsArcProc As Boolean) As Boolean
		Try
			If OpenRecordset("SELECT name FROM sys.tables WHERE name = " & CLN__STD.CStrSQL(strTabName), TipoDb(bDbBusIsArcProc)).Rows.Count > 0 Then
				Execute("DROP TABLE " & strTabName, TipoDb(bDbBusIsArcProc))
			End If
			Return True
		Catch ex As Exception
			CLN__STD.GestErr(ex, Me, "")
			Return False
		End Try
	End Function

End Class

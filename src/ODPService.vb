''' <summary>
''' Opens the Oracle connection that a page then takes through Connection() and closes with
''' closeConnection().
''' </summary>
Public Class ODPService
    Private conn As Oracle.DataAccess.Client.OracleConnection

    Public Sub OpenConnection(ByVal user As String, ByVal password As String, ByVal dataSource As String)
        conn = New Oracle.DataAccess.Client.OracleConnection("Data Source=" & dataSource & ";User Id=" & user & ";Password=" & password)
        conn.Open()
    End Sub

    Public Function Connection() As Oracle.DataAccess.Client.OracleConnection
        Return conn
    End Function

    Public Sub closeConnection()
        conn.Close()
    End Sub
End Class

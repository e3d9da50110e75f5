' Stand-in for Oracle's ODP.NET client (Oracle.DataAccess.Client) and the Oracle server. It holds
' only the members the pages call and hands every statement to the league database in PostgreSQL
' through Npgsql; the appSettings entry "LeagueDatabase" in web.config says where that database is.

Namespace Client

    ''' <summary>
    ''' Any Oracle connection string is accepted and not used: every connection is the one league
    ''' database. Each statement runs on a pooled connection of its own, so several readers may be
    ''' open at once and a Fill needs no open connection.
    ''' </summary>
    Public Class OracleConnection
        Public Property ConnectionString As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>
        ''' Reaches the database once, so that a page learns here when it can't be had.
        ''' </summary>
        Public Sub Open()
            Using conn As NpgsqlConnection = Connect()
            End Using
        End Sub

        Public Sub Close()
        End Sub

        Friend Shared Function Connect() As NpgsqlConnection
            Dim conn As New NpgsqlConnection(ConfigurationManager.AppSettings("LeagueDatabase"))
            conn.Open()
            Return conn
        End Function
    End Class

    Public Class OracleParameter
        Friend ReadOnly Name As String
        Friend ReadOnly Value As Object

        Public Sub New(ByVal parameterName As String, ByVal obj As Object)
            Name = parameterName
            Value = obj
        End Sub
    End Class

    Public Class OracleParameterCollection
        Inherits List(Of OracleParameter)

        Public Overloads Function Add(ByVal parameterName As String, ByVal obj As Object) As OracleParameter
            Add(New OracleParameter(parameterName, obj))
            Return Me(Count - 1)
        End Function
    End Class

    Public Class OracleCommand
        Private ReadOnly commandText As String
        Public ReadOnly Property Parameters As New OracleParameterCollection
        Public Property BindByName As Boolean

        Public Sub New(ByVal cmdText As String, ByVal conn As OracleConnection)
            commandText = cmdText
        End Sub

        ''' <summary>
        ''' The rows are read at once, so the reader holds no connection.
        ''' </summary>
        Public Function ExecuteReader() As OracleDataReader
            Dim table As New DataTable
            Fill(table)
            Return New OracleDataReader(table)
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using conn As NpgsqlConnection = OracleConnection.Connect(), cmd As NpgsqlCommand = Translate(conn)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' Column names come back upper-case, as Oracle gives unquoted names.
        ''' </summary>
        Friend Sub Fill(ByVal table As DataTable)
            Using conn As NpgsqlConnection = OracleConnection.Connect(), adapter As New NpgsqlDataAdapter(Translate(conn))
                adapter.Fill(table)
            End Using
            For Each column As DataColumn In table.Columns
                column.ColumnName = column.ColumnName.ToUpperInvariant()
            Next
        End Sub

        ''' <summary>
        ''' Each :name placeholder outside quoted text takes the next parameter in the order they
        ''' were added, or the parameter of that name when BindByName is set. Text goes with no type,
        ''' so the database converts it to the column's type, and an empty text is NULL.
        ''' </summary>
        Private Function Translate(ByVal conn As NpgsqlConnection) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand With {.Connection = conn}
            cmd.CommandText = Regex.Replace(commandText, "'[^']*'|:(\w+)",
                Function(m As Match) As String
                    If Not m.Groups(1).Success Then Return m.Value
                    Dim p As OracleParameter = If(BindByName,
                        Parameters.Find(Function(q) String.Equals(q.Name, m.Groups(1).Value, StringComparison.OrdinalIgnoreCase)),
                        Parameters(cmd.Parameters.Count))
                    Dim value As Object = If(p.Value Is Nothing OrElse "".Equals(p.Value), DBNull.Value, p.Value)
                    Dim np As New NpgsqlParameter("p" & cmd.Parameters.Count, value)
                    If TypeOf p.Value Is String Then np.NpgsqlDbType = NpgsqlDbType.Unknown
                    cmd.Parameters.Add(np)
                    Return "@" & np.ParameterName
                End Function)
            Return cmd
        End Function

        Public Sub Dispose()
        End Sub
    End Class

    Public Class OracleDataReader
        Private ReadOnly table As DataTable
        Private row As Integer = -1

        Friend Sub New(ByVal table As DataTable)
            Me.table = table
        End Sub

        Public Function Read() As Boolean
            row += 1
            Return row < table.Rows.Count
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return table.Rows(row)(name)
            End Get
        End Property

        Public Sub Close()
        End Sub
    End Class

    Public Class OracleDataAdapter
        Public ReadOnly Property SelectCommand As OracleCommand

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OracleConnection)
            SelectCommand = New OracleCommand(selectCommandText, selectConnection)
        End Sub

        Public Sub Fill(ByVal dataTable As DataTable)
            SelectCommand.Fill(dataTable)
        End Sub

        Public Sub Fill(ByVal dataSet As DataSet)
            Fill(dataSet, "Table")
        End Sub

        Public Sub Fill(ByVal dataSet As DataSet, ByVal srcTable As String)
            Dim table As New DataTable(srcTable)
            Fill(table)
            dataSet.Tables.Add(table)
        End Sub
    End Class

End Namespace

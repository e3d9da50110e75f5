' Lets a user look up Player rows by exact name and then edit, update or delete them in a
' DataGrid. Button1_Click loads the rows whose PName equals the text in player_name. The grid's
' edit, update, cancel and delete handlers each change EditItemIndex or write to the database
' through Edit_Data, then repeat the same query and rebind. No handler keeps the table between
' requests, so each one that shows rows re-reads them. The search box text is the shared state
' that decides which rows come back.
Imports System.Web.UI.WebControls
Imports Oracle.DataAccess.Client
Public Class EditPLAYER
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button
    ''' <summary>
    ''' Search text that every handler reuses as the :p_pname filter, so the grid always shows only
    ''' players whose name equals it at the moment of that postback.
    ''' </summary>
    Protected WithEvents player_name As System.Web.UI.WebControls.TextBox
    Protected WithEvents DataGrid1 As System.Web.UI.WebControls.DataGrid

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Nothing is bound here, so the grid stays empty until Button1 is clicked.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim strConn As String, objConn As OracleConnection
        Dim myAdapter As OracleDataAdapter, myDataTable As DataTable
        strConn = "Data Source=cudbsid;User Id=db_09;Password=<password>"
        objConn = New OracleConnection
        objConn.ConnectionString = strConn


        myDataTable = New DataTable

        ' The match on PName is exact equality, so a partial name returns no rows and the grid
        ' binds an empty table.
        myAdapter = New OracleDataAdapter("Select * From Player Where Player.PName = :p_pname", objConn)
        myAdapter.SelectCommand.Parameters.Add("p_pname", player_name.Text)
        myAdapter.Fill(myDataTable)

        objConn.Open()

        DataGrid1.DataSource = myDataTable
        DataGrid1.DataBind()

        objConn.Close()


    End Sub

    Private Sub DataGrid1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DataGrid1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Marks the clicked row as the edit row, which the grid renders with text boxes. The grid
    ''' holds no rows of its own after a postback, so the table is queried and bound again for that
    ''' row to appear in edit mode.
    ''' </summary>
    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        DataGrid1.EditItemIndex = e.Item.ItemIndex
        DataGrid1.DataBind()

        Dim strConn As String, objConn As OracleConnection
        Dim myAdapter As OracleDataAdapter, myDataTable As DataTable
        strConn = "Data Source=cudbsid;User Id=db_09;Password=<password>"
        objConn = New OracleConnection
        objConn.ConnectionString = strConn


        myDataTable = New DataTable

        myAdapter = New OracleDataAdapter("Select * From Player Where Player.PName = :p_pname", objConn)
        myAdapter.SelectCommand.Parameters.Add("p_pname", player_name.Text)
        myAdapter.Fill(myDataTable)

        objConn.Open()

        DataGrid1.DataSource = myDataTable
        DataGrid1.DataBind()

        objConn.Close()

    End Sub

    ''' <summary>
    ''' Reads the edited values from the edit row's text boxes by cell position and writes them to
    ''' the row whose PID is the grid's data key, then leaves edit mode and reloads. The cell
    ''' numbers must follow the grid's column order: 3 name, 4 age, 5 tall, 6 weight, 7 birthday, 8
    ''' location, 9 tname.
    ''' </summary>
    Private Sub DataGrid1_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.UpdateCommand
        Dim pname As TextBox = DirectCast(e.Item.Cells(3).Controls(0), TextBox)
        Dim tall As TextBox = DirectCast(e.Item.Cells(5).Controls(0), TextBox)
        Dim weight As TextBox = DirectCast(e.Item.Cells(6).Controls(0), TextBox)
        ' Only the first ten characters of this text are sent, to fit the 'yyyy-mm-dd' format in
        ' the SQL. For example, '1990-05-21 00:00:00' becomes '1990-05-21'.
        Dim birthday As TextBox = DirectCast(e.Item.Cells(7).Controls(0), TextBox)
        Dim location As TextBox = DirectCast(e.Item.Cells(8).Controls(0), TextBox)
        Dim tname As TextBox = DirectCast(e.Item.Cells(9).Controls(0), TextBox)
        Dim age As TextBox = DirectCast(e.Item.Cells(4).Controls(0), TextBox)
        Dim mySQL As String
        ' Only birthday goes through to_date; every other value is bound as a string and converted
        ' by Oracle to its column type.
        mySQL = "UPDATE PLAYER SET AGE =:p_age,pname =:p_pname,tall =:p_tall,weight =:p_weight,birthday = to_date(:p_birthday,'yyyy-mm-dd')" + ",location =:p_location,tname =:p_tname WHERE PID=:p_pid"

        Response.Write(mySQL)

        ' The DataKeys entry for the edited row is its PID, turned into a string like the other
        ' bound values.
        Edit_Data(mySQL, New OracleParameter() { _
            New OracleParameter("p_age", age.Text), _
            New OracleParameter("p_pname", pname.Text), _
            New OracleParameter("p_tall", tall.Text), _
            New OracleParameter("p_weight", weight.Text), _
            New OracleParameter("p_birthday", Left(birthday.Text, 10)), _
            New OracleParameter("p_location", location.Text), _
            New OracleParameter("p_tname", tname.Text), _
            New OracleParameter("p_pid", CStr(DataGrid1.DataKeys(e.Item.ItemIndex)))})
        ' Leaving edit mode before the reload makes the rebind render every row read-only. If the
        ' new name no longer equals the search text, the updated row drops out of the reloaded
        ' grid.
        DataGrid1.EditItemIndex = -1


        Dim strConn As String, objConn As OracleConnection
        Dim myAdapter As OracleDataAdapter, myDataTable As DataTable
        strConn = "Data Source=cudbsid;User Id=db_09;Password=<password>"
        objConn = New OracleConnection
        objConn.ConnectionString = strConn


        myDataTable = New DataTable

        myAdapter = New OracleDataAdapter("Select * From Player Where Player.PName = :p_pname", objConn)
        myAdapter.SelectCommand.Parameters.Add("p_pname", player_name.Text)
        myAdapter.Fill(myDataTable)

        objConn.Open()

        DataGrid1.DataSource = myDataTable
        DataGrid1.DataBind()

        objConn.Close()

    End Sub

    ''' <summary>
    ''' Drops the edit row without saving. The reload restores the values from the database, so
    ''' whatever was typed is discarded.
    ''' </summary>
    Private Sub DataGrid1_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.CancelCommand
        DataGrid1.EditItemIndex = -1

        Dim strConn As String, objConn As OracleConnection
        Dim myAdapter As OracleDataAdapter, myDataTable As DataTable
        strConn = "Data Source=cudbsid;User Id=db_09;Password=<password>"
        objConn = New OracleConnection
        objConn.ConnectionString = strConn


        myDataTable = New DataTable

        myAdapter = New OracleDataAdapter("Select * From Player Where Player.PName = :p_pname", objConn)
        myAdapter.SelectCommand.Parameters.Add("p_pname", player_name.Text)
        myAdapter.Fill(myDataTable)

        objConn.Open()

        DataGrid1.DataSource = myDataTable
        DataGrid1.DataBind()

        objConn.Close()

    End Sub

    ''' <summary>
    ''' Deletes the clicked row by its PID data key and then reloads. Here the key is bound as it
    ''' is, not converted to a string.
    ''' </summary>
    Private Sub DataGrid1_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.DeleteCommand
        Dim mySQL As String
        mySQL = "DELETE FROM PLAYER WHERE PID= :p_pid"
        Edit_Data(mySQL, New OracleParameter() {New OracleParameter("p_pid", DataGrid1.DataKeys(e.Item.ItemIndex))})
        DataGrid1.EditItemIndex = -1


        Dim strConn As String, objConn As OracleConnection
        Dim myAdapter As OracleDataAdapter, myDataTable As DataTable
        strConn = "Data Source=cudbsid;User Id=db_09;Password=<password>"
        objConn = New OracleConnection
        objConn.ConnectionString = strConn


        myDataTable = New DataTable

        myAdapter = New OracleDataAdapter("Select * From Player Where Player.PName = :p_pname", objConn)
        myAdapter.SelectCommand.Parameters.Add("p_pname", player_name.Text)
        myAdapter.Fill(myDataTable)

        objConn.Open()

        DataGrid1.DataSource = myDataTable
        DataGrid1.DataBind()

        objConn.Close()


    End Sub


    ''' <summary>
    ''' Runs the given statement text with no bound parameters on a fresh connection.
    ''' </summary>
    Public Sub Edit_Data(ByVal SQLcmd As String)
        Dim strConnection As String
        Dim objConnection As OracleConnection
        Dim objCmd As OracleCommand


        strConnection = "Data Source=cudbsid;User Id=db_09;Password=<password>"

        objConnection = New OracleConnection(strConnection)

        objConnection.Open()

        objCmd = New OracleCommand(SQLcmd, objConnection)
        objCmd.ExecuteNonQuery()

        objConnection.Close()

    End Sub

    ''' <summary>
    ''' Runs one parameterized statement on a fresh connection. The update and delete handlers above
    ''' use it.
    ''' </summary>
    Private Sub Edit_Data(ByVal SQLcmd As String, ByVal parameters() As OracleParameter)
        Dim strConnection As String
        Dim objConnection As OracleConnection
        Dim objCmd As OracleCommand
        Dim parameter As OracleParameter


        strConnection = "Data Source=cudbsid;User Id=db_09;Password=<password>"

        objConnection = New OracleConnection(strConnection)

        objConnection.Open()

        objCmd = New OracleCommand(SQLcmd, objConnection)
        ' Parameters are matched to the :name placeholders by name rather than by position, so the
        ' array order need not follow the order of the placeholders in the SQL.
        objCmd.BindByName = True
        For Each parameter In parameters
            objCmd.Parameters.Add(parameter)
        Next
        ' The Finally closes the connection even when the statement fails. The exception still
        ' reaches the calling handler, which then skips its reload.
        Try
            objCmd.ExecuteNonQuery()
        Finally
            objConnection.Close()
        End Try

    End Sub
End Class

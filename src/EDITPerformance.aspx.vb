Imports System.Data.OracleClient
Imports ADODB
Imports System.Web.UI
Imports System.Web.UI.WebControls

''' <summary>
''' Lists one player's performance rows from an Oracle database in a DataGrid and lets the user
''' edit, update, cancel or delete them. Button1 and each grid command handler run the same join of
''' Player and Perform filtered by the name in player_name, then rebind the grid, so after any
''' change it shows the current rows. Update and delete build SQL with placeholders and hand the
''' values to the ParamArray Edit_Data, which binds them in order. EditItemIndex carries the edit
''' state across postbacks: EditCommand sets it to a row index, and update, cancel and delete reset
''' it to -1.
''' </summary>
Public Class EDITPerformance
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    'NOTE: The following procedure is required by the Web Form Designer
    'Do not modify it using the code editor.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
    End Sub

    ''' <summary>
    ''' Loads the performance rows for the name typed into player_name and binds them to the grid; a
    ''' name with no match fills an empty table and shows an empty grid.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim sqlcon As String = "Data Source=oradb.example;User Id=<db-user>;Password=<db-password>"
        Dim conn As New Oracle.DataAccess.Client.OracleConnection
        conn.ConnectionString = sqlcon

        Dim strSql As String = "Select * From Player, Perform Where Perform.Pid = Player.pid AND Player.PName = :pname"
        Dim oSelectAdapter As New Oracle.DataAccess.Client.OracleDataAdapter(strSql, conn)
        ' The parameter is the only one in the query, so its value fills :pname and the name text
        ' is never spliced into the SQL.
        oSelectAdapter.SelectCommand.Parameters.Add(New Oracle.DataAccess.Client.OracleParameter("pname", player_name.Text))
        Dim oSelectDataTable As New System.Data.DataTable

        ' Fill opens and closes the connection itself when it finds it closed, so the table is
        ' filled before the explicit Open below.
        oSelectAdapter.Fill(oSelectDataTable)
        conn.Open()
        DataGrid1.DataSource = oSelectDataTable
        DataGrid1.DataBind()
        conn.Close()
    End Sub


    Private Sub DataGrid1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataGrid1.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Marks the clicked row for editing; the grid must be bound to data again for that row to
    ''' render its cells as text boxes, which is why the full query repeats here.
    ''' </summary>
    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        DataGrid1.EditItemIndex = e.Item.ItemIndex
        DataGrid1.DataBind()


        Dim sqlcon As String = "Data Source=oradb.example;User Id=<db-user>;Password=<db-password>"
        Dim conn As New Oracle.DataAccess.Client.OracleConnection
        conn.ConnectionString = sqlcon

        Dim strSql As String = "Select * From Player, Perform Where Perform.Pid = Player.pid AND Player.PName = :pname"
        Dim oSelectAdapter As New Oracle.DataAccess.Client.OracleDataAdapter(strSql, conn)
        oSelectAdapter.SelectCommand.Parameters.Add(New Oracle.DataAccess.Client.OracleParameter("pname", player_name.Text))
        Dim oSelectDataTable As New System.Data.DataTable

        oSelectAdapter.Fill(oSelectDataTable)
        conn.Open()
        DataGrid1.DataSource = oSelectDataTable
        DataGrid1.DataBind()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Reads the edited text boxes of the row, writes them to PERFORM through Edit_Data, then
    ''' leaves edit mode and reloads the grid.
    ''' </summary>
    Private Sub DataGrid1_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.UpdateCommand

        ' Indexes 11 to 26 follow the grid's column order, and in edit mode each bound cell holds
        ' its TextBox as the first control, so reordering columns shifts every index here.
        Dim rname As TextBox = e.Item.Cells(11).Controls(0)
        Dim pid As TextBox = e.Item.Cells(12).Controls(0)
        Dim playdate As TextBox = e.Item.Cells(13).Controls(0)
        Dim ftm As TextBox = e.Item.Cells(14).Controls(0)
        Dim fta As TextBox = e.Item.Cells(15).Controls(0)
        Dim threepta As TextBox = e.Item.Cells(16).Controls(0)
        Dim threeptm As TextBox = e.Item.Cells(17).Controls(0)
        Dim fga As TextBox = e.Item.Cells(18).Controls(0)
        Dim fgm As TextBox = e.Item.Cells(19).Controls(0)
        Dim pf As TextBox = e.Item.Cells(20).Controls(0)
        Dim blk As TextBox = e.Item.Cells(21).Controls(0)
        Dim st As TextBox = e.Item.Cells(22).Controls(0)
        Dim turnover As TextBox = e.Item.Cells(23).Controls(0)
        Dim ast As TextBox = e.Item.Cells(24).Controls(0)
        Dim reb As TextBox = e.Item.Cells(25).Controls(0)
        Dim oreb As TextBox = e.Item.Cells(26).Controls(0)

        Dim str As String
        ' Placeholders are bound by position, so their order must match the argument order of the
        ' Edit_Data call below: fourteen SET values, then playkey, then rname.
        str = "UPDATE PERFORM SET " &
              "playdate = to_date(:playdate,'yyyy-mm-dd')," &
              "ftm =:ftm," &
               "fta = :fta," &
              "threepta =:threepta," &
              "threeptm =:threeptm," &
              "fga =:fga," &
              "fgm =:fgm," &
              "pf =:pf," &
              "blk =:blk," &
              "st =:st," &
              "turnover =:turnover," &
              "ast =:ast," &
              "reb =:reb," &
              "oreb =:oreb WHERE PLAYDATE=to_date(:playkey,'yyyy-mm-dd') AND RNAME = :rname"

        Response.Write(str)
        ' Left keeps the first ten characters, so a shown value such as "yyyy-mm-dd hh:mm:ss"
        ' becomes the date part the to_date mask expects. The data key holds the row's date as it
        ' was before editing, so the WHERE still finds the row when playdate itself is changed;
        ' sixteen arguments meet sixteen placeholders.
        Edit_Data(str, Left(playdate.Text, 10), ftm.Text, fta.Text, threepta.Text, threeptm.Text,
                  fga.Text, fgm.Text, pf.Text, blk.Text, st.Text, turnover.Text, ast.Text, reb.Text, oreb.Text,
                  Format(Me.DataGrid1.DataKeys(e.Item.ItemIndex), "yyyy-MM-dd"), rname.Text)

        ' -1 puts every row back into display mode before the rebind below.
        DataGrid1.EditItemIndex = -1

        Dim sqlcon As String = "Data Source=oradb.example;User Id=<db-user>;Password=<db-password>"
        Dim conn As New Oracle.DataAccess.Client.OracleConnection
        conn.ConnectionString = sqlcon

        Dim strSql As String = "Select * From Player, Perform  Where Perform.Pid = Player.pid AND Player.PName = :pname"
        Dim oSelectAdapter As New Oracle.DataAccess.Client.OracleDataAdapter(strSql, conn)
        oSelectAdapter.SelectCommand.Parameters.Add(New Oracle.DataAccess.Client.OracleParameter("pname", player_name.Text))
        Dim oSelectDataTable As New System.Data.DataTable

        oSelectAdapter.Fill(oSelectDataTable)
        conn.Open()
        DataGrid1.DataSource = oSelectDataTable
        DataGrid1.DataBind()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Drops the edits by leaving edit mode and reloading the rows from the database.
    ''' </summary>
    Private Sub DataGrid1_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.CancelCommand
        DataGrid1.EditItemIndex = -1
        Dim sqlcon As String = "Data Source=oradb.example;User Id=<db-user>;Password=<db-password>"
        Dim conn As New Oracle.DataAccess.Client.OracleConnection
        conn.ConnectionString = sqlcon

        Dim strSql As String = "Select * From Player, Perform Where Perform.Pid = Player.pid AND Player.PName = :pname"
        Dim oSelectAdapter As New Oracle.DataAccess.Client.OracleDataAdapter(strSql, conn)
        oSelectAdapter.SelectCommand.Parameters.Add(New Oracle.DataAccess.Client.OracleParameter("pname", player_name.Text))
        Dim oSelectDataTable As New System.Data.DataTable

        oSelectAdapter.Fill(oSelectDataTable)
        conn.Open()
        DataGrid1.DataSource = oSelectDataTable
        DataGrid1.DataBind()
        conn.Close()
    End Sub

    ''' <summary>
    ''' Deletes the row matched by its data-key date and the rname cell, then reloads the grid.
    ''' </summary>
    Private Sub DataGrid1_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.DeleteCommand
        Dim rname As TextBox = e.Item.Cells(11).Controls(0)
        Dim str As String
        str = "DELETE FROM PERFORM WHERE PLAYDATE=to_date(:playkey,'yyyy-mm-dd') AND RNAME = :rname"
        Response.Write(str)
        ' Two values, playkey then rname, in the same order as the placeholders in the statement.
        Edit_Data(str, Format(Me.DataGrid1.DataKeys(e.Item.ItemIndex), "yyyy-MM-dd"), rname.Text)
        DataGrid1.EditItemIndex = -1

        Dim sqlcon As String = "Data Source=oradb.example;User Id=<db-user>;Password=<db-password>"
        Dim conn As New Oracle.DataAccess.Client.OracleConnection
        conn.ConnectionString = sqlcon

        Dim strSql As String = "Select * From Player, Perform Where Perform.Pid = Player.pid AND Player.PName = :pname"
        Dim oSelectAdapter As New Oracle.DataAccess.Client.OracleDataAdapter(strSql, conn)
        oSelectAdapter.SelectCommand.Parameters.Add(New Oracle.DataAccess.Client.OracleParameter("pname", player_name.Text))
        Dim oSelectDataTable As New System.Data.DataTable

        oSelectAdapter.Fill(oSelectDataTable)
        conn.Open()
        DataGrid1.DataSource = oSelectDataTable
        DataGrid1.DataBind()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Runs a statement with no parameters on its own short-lived connection.
    ''' </summary>
    Public Sub Edit_Data(ByVal SQLcmd As String)
        Dim sqlcon As String = "Data Source=oradb.example;User Id=<db-user>;Password=<db-password>"
        Dim conn As New Oracle.DataAccess.Client.OracleConnection(sqlcon)
        Dim ocmd As Oracle.DataAccess.Client.OracleCommand
        conn.Open()
        ocmd = New Oracle.DataAccess.Client.OracleCommand(SQLcmd, conn)
        ocmd.ExecuteNonQuery()
        conn.Close()
    End Sub
    ''' <summary>
    ''' Runs a statement whose placeholders are filled, in order, from values; each call opens and
    ''' closes its own connection.
    ''' </summary>
    Private Sub Edit_Data(ByVal SQLcmd As String, ByVal ParamArray values() As Object)
        Dim sqlcon As String = "Data Source=oradb.example;User Id=<db-user>;Password=<db-password>"
        Dim conn As New Oracle.DataAccess.Client.OracleConnection(sqlcon)
        Dim ocmd As Oracle.DataAccess.Client.OracleCommand
        conn.Open()
        ocmd = New Oracle.DataAccess.Client.OracleCommand(SQLcmd, conn)
        For i As Integer = 0 To values.Length - 1
            ' The names p0, p1 and so on do not match the placeholder names; ODP.NET binds by
            ' position unless BindByName is set, so values(i) fills the i-th placeholder.
            ocmd.Parameters.Add(New Oracle.DataAccess.Client.OracleParameter("p" & i, values(i)))
        Next
        ' Finally closes the connection even when ExecuteNonQuery throws, for example on a date
        ' string to_date cannot read or non-numeric stat text, and the exception still reaches the
        ' caller.
        Try
            ocmd.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try
    End Sub
End Class

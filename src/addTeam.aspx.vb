Public Class addTeam
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' One client for each request, made in Page_Init.
    ''' </summary>
    Protected wsclient As WebApplication1.ODPService
#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        wsclient = New ODPService
    End Sub

#End Region
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim conn As Oracle.DataAccess.Client.OracleConnection
        Dim cmd As Oracle.DataAccess.Client.OracleCommand
        Dim dr As Oracle.DataAccess.Client.OracleDataReader
        ' The lists are filled on the first request; a postback keeps them through view state.
        If IsPostBack Then Exit Sub

        Try

            'Call the web service method to open the connection
            wsclient.OpenConnection("app_user", "YOUR_PASSWORD", "appdb")
            conn = wsclient.Connection()
        Catch ex As Exception
            Response.Write("Fatal Error: Unable to contact the Web Service or Database")
            Exit Sub
        End Try

        Dim SqlStr As String
        ' Lists only fields no team uses yet. Teams with no field are left out of the subquery,
        ' since with NOT IN a single NULL FNAME would make it match nothing.
        SqlStr = "Select Field.FNAME " & " From " & " Field " & " Where " & "Field.FNAME Not In (Select FNAME From Team Where FNAME Is Not Null) "
        cmd = New Oracle.DataAccess.Client.OracleCommand(SqlStr, conn)
        dr = cmd.ExecuteReader()
        Do While dr.Read()
            '将字段资料绑定到DropDownList
            DropDownList1.Items.Add(dr("FNAME"))

        Loop

        dr.Close()
        cmd.Dispose()
        Dim SqlStr2 As String = "Select LNAME From League"
        Dim cmd2 As Oracle.DataAccess.Client.OracleCommand
        cmd2 = New Oracle.DataAccess.Client.OracleCommand(SqlStr2, conn)
        Dim dr2 As Oracle.DataAccess.Client.OracleDataReader
        dr2 = cmd2.ExecuteReader()
        Do While dr2.Read()
            '将字段资料绑定到DropDownList
            DropDownList2.Items.Add(dr2("LNAME"))

        Loop

        dr2.Close()
        cmd2.Dispose()

        '关闭联机
        wsclient.closeConnection()

    End Sub
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim SqlCmd As String
        Dim leaguename As String = DropDownList2.SelectedValue
        Dim teamname As String = TextBox1.Text
        Dim fieldname As String = DropDownList1.SelectedValue
        ' The date text must match the 'yyyy-mm-dd' mask used in to_date below; any other layout
        ' makes the insert throw and the Oracle message is shown in msg.
        Dim startdate As String = TextBox2.Text
        ' ODP.NET binds parameters by position unless BindByName is set, so the Edit_Data
        ' arguments must stay in the order :tname, :lname, :fname, :startdate.
        SqlCmd = "Insert Into TEAM(TNAME,LNAME,FNAME,startdate) Values(:tname,:lname,:fname,"
        SqlCmd = SqlCmd & "to_date(:startdate,'yyyy-mm-dd'))"

        Try

            ' Runs on its own connection from the connection string, not the one opened through
            ' the web service.
            Edit_Data(SqlCmd, _
                New Oracle.DataAccess.Client.OracleParameter("tname", teamname), _
                New Oracle.DataAccess.Client.OracleParameter("lname", leaguename), _
                New Oracle.DataAccess.Client.OracleParameter("fname", fieldname), _
                New Oracle.DataAccess.Client.OracleParameter("startdate", startdate))
            msg.Text = "Add Team Data Success!!"

        Catch ex As Exception
            msg.Text = ex.Message
        End Try
    End Sub
    Sub Edit_Data(ByVal SQLcmd As String)            '资料新增模组

        Dim ConnStr As String = "Data Source=appdb;User Id=app_user;Password=YOUR_PASSWORD"
        Dim conn As Oracle.DataAccess.Client.OracleConnection
        Dim command As Oracle.DataAccess.Client.OracleCommand
        conn = New Oracle.DataAccess.Client.OracleConnection(ConnStr)
        conn.Open()
        command = New Oracle.DataAccess.Client.OracleCommand(SQLcmd, conn)
        Try
            command.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try

    End Sub '--End sub "Edit_Data"--

    ''' <summary>
    ''' Parameters are added in the order given, which is the order they bind in.
    ''' </summary>
    Sub Edit_Data(ByVal SQLcmd As String, ByVal ParamArray parameters() As Oracle.DataAccess.Client.OracleParameter)

        Dim ConnStr As String = "Data Source=appdb;User Id=app_user;Password=YOUR_PASSWORD"
        Dim conn As Oracle.DataAccess.Client.OracleConnection
        Dim command As Oracle.DataAccess.Client.OracleCommand
        conn = New Oracle.DataAccess.Client.OracleConnection(ConnStr)
        conn.Open()
        command = New Oracle.DataAccess.Client.OracleCommand(SQLcmd, conn)
        For Each p As Oracle.DataAccess.Client.OracleParameter In parameters
            command.Parameters.Add(p)
        Next
        Try
            command.ExecuteNonQuery()
        Finally
            conn.Close()
        End Try

    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        Response.Redirect("admin_manage.aspx")
    End Sub
End Class

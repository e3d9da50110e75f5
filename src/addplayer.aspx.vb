Option Explicit On
Imports System.Data.OleDb
Imports Oracle.DataAccess.Client

Public Class addplayer
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Created in Page_Init and used only by Page_Load, which opens its connection, runs both
    ''' queries on it and closes it.
    ''' </summary>
    Protected wsclient As ODPService
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents Label3 As System.Web.UI.WebControls.Label
    Protected WithEvents Label4 As System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As System.Web.UI.WebControls.Label
    Protected WithEvents Label7 As System.Web.UI.WebControls.Label
    Protected WithEvents Label8 As System.Web.UI.WebControls.Label
    Protected WithEvents TextBox1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox2 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox3 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox4 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox5 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox6 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox7 As System.Web.UI.WebControls.TextBox
    Protected WithEvents Label9 As System.Web.UI.WebControls.Label
    ''' <summary>
    ''' Its selected team name is stored as TNAME on the new player row.
    ''' </summary>
    Protected WithEvents DropDownList1 As System.Web.UI.WebControls.DropDownList
    ''' <summary>
    ''' Its selected value becomes RNAME in the Role row added for the new player.
    ''' </summary>
    Protected WithEvents DropDownList2 As System.Web.UI.WebControls.DropDownList

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents msg As System.Web.UI.WebControls.Label
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button
    Protected WithEvents Button2 As System.Web.UI.WebControls.Button

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        ' Building the service object at Init guarantees it exists before Page_Load runs.
        wsclient = New ODPService


    End Sub

#End Region

    ''' <summary>
    ''' Load runs on every request, including postbacks, before the button click handlers, so
    ''' ViewState("Pid") is refreshed just before Button1_Click reads it.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mycnn As OracleConnection
        Try
            wsclient.OpenConnection("<user>", "<password>", "cudbsid")
            mycnn = wsclient.Connection()
        Catch myex As Exception
            ' Exiting here skips both queries, so the team list and the stored Pid are not
            ' refreshed on this request.
            Response.Write("Fatal Error: Unable to contact the Web Service or Database")
            Exit Sub
        End Try

        Dim SQLcmd As String = "Select TNAME  From  TEAM "
        Dim dr As OracleDataReader
        ' The team list is filled on the first request; a postback keeps it through view state.
        If Not IsPostBack Then
            Dim mycmd As OracleCommand = New OracleCommand(SQLcmd, mycnn)
            dr = mycmd.ExecuteReader()
            While dr.Read()
                DropDownList1.Items.Add(dr("TNAME"))
            End While
            dr.Close()
        End If

        ' ---- Get the max(pid)
        SQLcmd = "Select Pid From Player Order by Pid DESC "
        Dim mycmd2 As OracleCommand = New OracleCommand(SQLcmd, mycnn)
        dr = mycmd2.ExecuteReader
        If dr.Read Then ViewState("Pid") = dr("Pid")
        dr.Close()
        wsclient.closeConnection()
    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The new id is one above the highest existing one, e.g. highest Pid 41 gives 42.
        Dim pid As Integer = Val(ViewState("Pid")) + 1
        Dim Pid_add As String = CStr(pid)
        Dim birthday, SQLstr, SQLstr_role As String
        Dim pname As String
        ' Every user value passes through SqlText before being placed inside quoted SQL literals.
        Dim age As String = SqlText(TextBox3.Text)
        pname = SqlText(TextBox2.Text)
        Dim tall As String = SqlText(TextBox4.Text)
        Dim weight As String = SqlText(TextBox5.Text)
        birthday = SqlText(TextBox6.Text)
        Dim location As String = SqlText(TextBox7.Text)
        Dim tname As String = SqlText(DropDownList1.SelectedValue)
        Dim rname As String = SqlText(DropDownList2.SelectedValue)

        SQLstr = "Insert Into PLAYER(PId,PNAME,Age,Tall,Weight,Location,TNAME, birthday) Values('" + Pid_add + "','" + pname + "','" + age + "','" + tall + "','" + weight + "','" + location + "','" + tname + "',"
        ' The birthday text must match the yyyy-mm-dd mask, e.g. 1990-05-17, or Oracle rejects the
        ' insert.
        SQLstr = SQLstr + "to_date('" + birthday + "','yyyy-mm-dd'))"
        SQLstr_role = "Insert Into Role(Pid,RNAME) VALUES('" + Pid_add + "','" + rname + "')"

        ' Each Edit_Data call uses its own connection, so the two inserts are not in one
        ' transaction; if the Role insert fails, the Player row already added stays.
        Try
            Edit_Data(SQLstr)
            Edit_Data(SQLstr_role)
            msg.Text = "Add Player's data Success!!"

        Catch myex As Exception
            ' Any database error, from either insert, is shown to the user in place of the success
            ' text.
            msg.Text = myex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Doubling each single quote keeps the value inside its quoted literal, e.g. O'Neal becomes
    ''' O''Neal.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Opens a fresh connection per statement. The Finally block closes it even when the statement
    ''' throws, while a failure in Open throws before the Try is reached.
    ''' </summary>
    Sub Edit_Data(ByVal SQLcmd As String)
        Dim cnstr As String
        Dim dbcn As OracleConnection
        Dim cmd As OracleCommand
        cnstr = "Data Source=cudbsid;User Id=<user>;Password=<password>"
        dbcn = New OracleConnection(cnstr)
        dbcn.Open()
        cmd = New OracleCommand(SQLcmd, dbcn)
        Try
            cmd.ExecuteNonQuery()
        Finally
            dbcn.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Fills a DataSet table named TabName with the query result on a connection opened just for
    ''' this call, then closes it.
    ''' </summary>
    Function Create_dataset(ByVal SQLcmd As String, ByVal TabName As String) As DataSet
        Dim cnstr As String
        Dim dbcn As OracleConnection
        Dim dts As DataSet
        Dim dta As OracleDataAdapter
        cnstr = " Data Source=cudbsid;User Id=<user>;Password=<password>"
        dbcn = New OracleConnection(cnstr)
        dbcn.Open()
        dts = New DataSet
        dta = New OracleDataAdapter(SQLcmd, dbcn)
        dta.Fill(dts, TabName)
        Create_dataset = dts
        dbcn.Close()
    End Function

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Leaves this page for the admin management page without saving anything.
        Response.Redirect("admin_manage.aspx")
    End Sub

End Class

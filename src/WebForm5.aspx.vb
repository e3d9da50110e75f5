' Enters a game result. On the first request Page_Load fills the court list from the Field table
' through the ODPService wrapper. Button1_Click then reads the chosen court, the date and the team
' names and passes an INSERT into Match to Edit_Data, which runs it on its own connection.
Imports System.Drawing.Color
Imports System.Web.HttpServerUtility
Imports System.Web.UI.WebControls
Imports System.Web.Mail
Imports System.Web.UI.Page
Imports System.Web.UI.HtmlControls

Imports Oracle.DataAccess.Client

Public Class WebForm5
    Inherits System.Web.UI.Page
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As System.Web.UI.WebControls.Label
    Protected WithEvents TextBox2 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox5 As System.Web.UI.WebControls.TextBox
    Protected WithEvents TextBox6 As System.Web.UI.WebControls.TextBox
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button
    Protected WithEvents DropDownList1 As System.Web.UI.WebControls.DropDownList

    'WebSerive 物件
    Protected wsclient As ODPService

#Region " Web Form 設計器產生的程式碼 "

    '此為 Web Form 設計工具所為呼叫
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    '下列預留位置宣告為 Web Form 設計工具所需
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        '注意: 下一行會為 Web Form 設計工具所為呼叫
        '請不要將程式碼編輯器修改為替代它
        InitializeComponent()
        '建立 WebSerive 物件
        wsclient = New ODPService
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim selField As String
        Dim myConnection As OracleConnection
        ' The courts are listed on the first request; a postback keeps them through view state.
        If IsPostBack Then Exit Sub
        ' If opening or fetching the connection throws, an error message is written and the list
        ' stays empty.
        Try
            wsclient.OpenConnection("DB_USER", "DB_PASSWORD", "scoredb")
            myConnection = wsclient.Connection()
        Catch ex As Exception
            Response.Write("Fatal Error: Unable to contact the Web Service or Database")
            Exit Sub
        End Try

        selField = "Select FNAME  From  Field "


        ' Each FNAME from Field becomes one list item, in the order the reader returns rows; the
        ' reader is closed before the wrapper's connection.
        Dim myCommand As New OracleCommand(selField, myConnection)
        Dim dr As OracleDataReader
        dr = myCommand.ExecuteReader()
        While dr.Read()
            DropDownList1.Items.Add(dr("FNAME"))

        End While
        dr.Close()
        wsclient.closeConnection()

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim FNAME As String
        Dim LNAME As String
        Dim LSCORE As String
        Dim WNAME As String
        Dim WSCORE As String
        Dim PLAYDATE As String
        Dim SQLstat As String

        ' SelectedItem is the chosen court. TextBox2 must hold the date in yyyy-mm-dd form for
        ' to_date, TextBox5 the winning team and TextBox6 the losing team.
        FNAME = DropDownList1.SelectedItem.Text
        PLAYDATE = TextBox2.Text
        WNAME = TextBox5.Text
        LNAME = TextBox6.Text
        SQLstat = "Insert Into Match(FNAME,WScore,LScore,WNAME,LNAME,playdate) Values(:fname,:wscore,:lscore,:wname,:lname,"
        SQLstat = SQLstat + "to_date(:playdate,'yyyy-mm-dd'))"
        ' Concatenating with an empty string turns a Nothing value into an empty string. The
        ' parameters are listed in the same order as the placeholders because ODP.NET binds by
        ' position by default.
        Edit_Data(SQLstat, New OracleParameter("fname", "" & FNAME), New OracleParameter("wscore", "" & WSCORE), New OracleParameter("lscore", "" & LSCORE), New OracleParameter("wname", "" & WNAME), New OracleParameter("lname", "" & LNAME), New OracleParameter("playdate", "" & PLAYDATE))
    End Sub
    ''' <summary>
    ''' Public overload for statements without bind variables; the empty array selects the
    ''' ParamArray overload.
    ''' </summary>
    Public Sub Edit_Data(ByVal SQLcmd As String)
        Edit_Data(SQLcmd, New OracleParameter() {})
    End Sub
    ''' <summary>
    ''' Runs one non-query statement on a connection opened for this call alone; Finally closes it
    ''' whether ExecuteNonQuery succeeds or throws.
    ''' </summary>
    Private Sub Edit_Data(ByVal SQLcmd As String, ByVal ParamArray Params() As OracleParameter)
        Dim myConnection As OracleConnection
        Dim myConnectionString As String
        Dim myCommand As OracleCommand
        myConnectionString = "Data Source=scoredb;User Id=DB_USER;Password=DB_PASSWORD"
        ' 建立資料連結
        myConnection = New OracleConnection(myConnectionString)
        myConnection.Open()
        ' 執行存取資料庫的命令
        myCommand = New OracleCommand(SQLcmd, myConnection)
        Dim Param As OracleParameter
        For Each Param In Params
            myCommand.Parameters.Add(Param)
        Next
        Try
            myCommand.ExecuteNonQuery()
        Finally
            myConnection.Close()
        End Try
    End Sub
End Class

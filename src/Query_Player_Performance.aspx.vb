Option Explicit On
Imports Oracle.DataAccess.Client
Imports Oracle.DataAccess.Types
Imports System.Data
Imports System

Public Class Query_Player_Performance
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    '$$NOTE -- The following procedure is required by the Web Form Designer
    '$$NOTE --   Do not modify the following code using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button
    Protected WithEvents player_name As System.Web.UI.WebControls.TextBox
    Protected WithEvents player_perform As System.Web.UI.WebControls.DataList

    '$$NOTE -- Do not remove the next line!
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim cnstr As String
        Dim dbcn As OracleConnection
        Dim dta As OracleDataAdapter
        Dim dts As System.Data.DataTable

        cnstr = "Data Source=cudbsid;User Id=<user>;Password=<password>"
        dbcn = New OracleConnection
        dbcn.ConnectionString = cnstr

        dts = New DataTable

        dta = New OracleDataAdapter("Select * From Player,Perform where Player.PName = :pname and Player.PID=Perform.PID ", dbcn)
        dta.SelectCommand.Parameters.Add("pname", player_name.Text)
        dta.Fill(dts)
        dbcn.Open()
        player_perform.DataSource = dts
        player_perform.DataBind()
        dbcn.Close()
    End Sub
End Class

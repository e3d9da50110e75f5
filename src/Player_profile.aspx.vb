Imports System.Data.OracleClient
Imports ADODB

Public Class Player_profile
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
        Dim pid As String = Request("Pid")

        Dim sqlcon As String = "Data Source=oradb.example;User Id=<db-user>;Password=<db-password>"
        Dim conn As New Oracle.DataAccess.Client.OracleConnection
        conn.ConnectionString = sqlcon

        Dim strSql As String = "Select * From Player where Pid = :pid "
        Dim oSelectAdapter As New Oracle.DataAccess.Client.OracleDataAdapter(strSql, conn)
        oSelectAdapter.SelectCommand.Parameters.Add(New Oracle.DataAccess.Client.OracleParameter("pid", pid & ""))
        Dim oSelectDataTable As New System.Data.DataTable


        oSelectAdapter.Fill(oSelectDataTable)
        conn.Open()
        Datalist1.DataSource = oSelectDataTable
        Datalist1.DataBind()
        conn.Close()
    End Sub

End Class

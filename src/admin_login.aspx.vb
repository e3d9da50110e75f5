Public Class admin_login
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

    Private Sub login_btn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles login_btn.Click
        ' Both the account and the password must match.
        Dim admin As String = TextBox1.Text
        Dim admin_pwd As String = TextBox2.Text

        Session("admin") = admin
        Session("admin_pwd") = admin_pwd

        If StrComp(admin, ConfigurationManager.AppSettings("AdminAccount")) = 0 And StrComp(admin_pwd, ConfigurationManager.AppSettings("AdminPassword")) = 0 Then
            Response.Redirect("admin_manage.aspx")
        End If
    End Sub

End Class

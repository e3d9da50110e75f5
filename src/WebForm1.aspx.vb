' Shows the matches for a chosen play date and sends the user on to a score box page for one of
' them. On the first request Page_Load fills DropDownList1 with the distinct playdates in MATCH.
' Choosing a date reloads Match_List with that day's matches. A command from a list item re-runs
' the same date query, reads the item's data key and may redirect. Both list handlers read the
' dropdown's selected text, so the dropdown must have been filled before either runs.
Imports Oracle.DataAccess.Client

Public Class WebForm1
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Protected WithEvents Match_List As System.Web.UI.WebControls.DataList
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents DropDownList1 As System.Web.UI.WebControls.DropDownList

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
    ''' Filling only when the request is not a postback keeps the user's selection, since the list
    ''' items come back from view state on later requests.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here

        If Not IsPostBack Then

            Dim strConn As String, objConn As OracleConnection
            Dim myAdapter As OracleDataAdapter, myDataSet As DataSet
            Dim mySql As String
            strConn = "Data Source=cudbsid;User Id=db_09;Password=<password>"
            objConn = New OracleConnection
            objConn.ConnectionString = strConn


            mySql = "Select * From MATCH"
            myAdapter = New OracleDataAdapter(mySql, objConn)

            myDataSet = New DataSet
            myAdapter.Fill(myDataSet)
            objConn.Open()

            ' Text and value are both a playdate of MATCH, each date once however many matches
            ' share it.
            DropDownList1.DataSource = myDataSet.Tables(0).DefaultView.ToTable(True, "PLAYDATE")
            ' Columns("playdate") finds the PLAYDATE column because DataColumnCollection falls
            ' back to a case-insensitive name match, and ColumnName then returns the stored name.
            DropDownList1.DataTextField = myDataSet.Tables(0).Columns("playdate").ColumnName
            DropDownList1.DataValueField = myDataSet.Tables(0).Columns("playdate").ColumnName
            DropDownList1.DataBind()
            objConn.Close()
        End If
    End Sub

    Private Sub DropDownList1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DropDownList1.SelectedIndexChanged

        Dim strConn As String, objConn As OracleConnection
        Dim myAdapter As OracleDataAdapter, myDataTable As DataTable
        strConn = "Data Source=cudbsid;User Id=db_09;Password=<password>"
        objConn = New OracleConnection
        objConn.ConnectionString = strConn
        ' The selected text is converted to DateTime and then back to yyyy-mm-dd text for to_date.
        Dim t As DateTime = DropDownList1.SelectedItem.Text

        ' For example, a selected date read as 14 March 2009 is sent as
        ' to_date('2009-03-14','yyyy-mm-dd'). The text's own layout matters only to the DateTime
        ' conversion, which follows the current culture.
        myAdapter = New OracleDataAdapter("Select * From Match where Match.Playdate = to_date( '" & t.ToString("yyyy-MM-dd") & "','yyyy-mm-dd') ", objConn)

        myDataTable = New DataTable
        myAdapter.Fill(myDataTable)

        objConn.Open()

        Match_List.DataSource = myDataTable
        Match_List.DataBind()
        objConn.Close()


    End Sub

    ''' <summary>
    ''' Rebinds the list for the selected date first, so DataKeys holds the keys of the rows shown,
    ''' then reads the key of the clicked item. Only the "scorebox" command redirects, passing that
    ''' key as fname and the date as playdate, as in ScoreBox.aspx?fname=K&amp;playdate=2009-03-14.
    ''' Any other command just leaves the list reloaded.
    ''' </summary>
    Public Sub DataList1_ItemCommand(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataListCommandEventArgs)
        Dim strConn As String, objConn As OracleConnection
        Dim myAdapter As OracleDataAdapter, myDataTable As DataTable

        strConn = "Data Source=cudbsid;User Id=db_09;Password=<password>"
        objConn = New OracleConnection
        objConn.ConnectionString = strConn
        Dim t As DateTime = DropDownList1.SelectedItem.Text

        myAdapter = New OracleDataAdapter("Select * From Match where Match.Playdate = to_date( '" & t.ToString("yyyy-MM-dd") & "','yyyy-mm-dd') ", objConn)

        myDataTable = New DataTable
        myAdapter.Fill(myDataTable)

        objConn.Open()

        Match_List.DataSource = myDataTable
        Match_List.DataBind()
        objConn.Close()


        Dim ind As Integer = e.Item.ItemIndex
        Dim st As String
        st = Match_List.DataKeys(ind)
        If e.CommandName = "scorebox" Then
            Response.Redirect("ScoreBox.aspx?fname=" + st + "&playdate=" & t.ToString("yyyy-MM-dd"))

        End If


    End Sub

    ''' <summary>
    ''' Reads every Player row through a data reader and writes each PNAME straight into the
    ''' response, one after another with no separator.
    ''' </summary>
    Private Sub conn_db_test()
        Dim strConn As String, objConn As OracleConnection
        Dim objCmd As OracleCommand, objReader As OracleDataReader
        Dim mySql As String


        strConn = "Data Source=cudbsid;User Id=db_09;Password=<password>"
        objConn = New OracleConnection
        objConn.ConnectionString = strConn
        objConn.Open()

        mySql = " Select * From Player"
        objCmd = New OracleCommand(mySql, objConn)

        objReader = objCmd.ExecuteReader()

        Do While objReader.Read() = True
            Response.Write(objReader("PNAME"))
        Loop
        objReader.Close()
        objCmd.Dispose()

        objConn.Close()
    End Sub
End Class

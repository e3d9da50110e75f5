' Lists every player with games played and average efficiency per game, sorted from highest to
' lowest average. On first load, Create_dataset fills a player table through its own connection.
' ODPService then opens a second connection, which runs a parameterized Perform query per player.
' The per-game totals are averaged into added Game and EFF columns. The table is then shown in
' DataGrid1 through a sorted DataView.
Imports System.Data
Imports Oracle.DataAccess.Client
Imports Oracle.DataAccess.Types
Public Class WebForm2
    Inherits System.Web.UI.Page
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents HyperLink2 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents HyperLink1 As System.Web.UI.WebControls.HyperLink
    Protected WithEvents DataGrid1 As System.Web.UI.WebControls.DataGrid
    ''' <summary>
    ''' Created fresh in Page_Init on each request, so it is ready before Page_Load opens its
    ''' connection.
    ''' </summary>
    Protected wsclient As ODPService
#Region " Web Form Designer Generated Code "
    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        wsclient = New ODPService
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If Page.IsPostBack = False Then
            ' Index i tracks the current row's position, because the loop body reaches rows
            ' through ds.Tables(0).Rows(i) rather than the loop variable.
            Dim i As Integer = 0
            Dim FTM As Integer = 0
            Dim FTA As Integer = 0
            Dim THREEPTM As Integer = 0
            Dim THREEPTA As Integer = 0
            Dim FGM As Integer = 0
            Dim FGA As Integer = 0
            Dim REB As Integer = 0
            Dim BLK As Integer = 0
            Dim AST As Integer = 0
            Dim ST As Integer = 0
            Dim Turnover As Integer = 0
            Dim Pts As Integer = 0
            Dim EFF As Integer = 0
            Dim sql As String = "Select Player.Pid,Player.PNAME,Player.TNAME  From  Player "
            Dim ds As DataSet
            Dim sqlPerform As String
            Dim Game As Integer
            Dim reader As OracleDataReader
            ' The player query result lands as ds.Tables(0), under the table name "Perform".
            ds = Create_dataset(sql, "Perform")
            ' No type is given, so Game is a String column; EFF is typed Double so that the later
            ' sort is numeric.
            Dim dcGame As New DataColumn("Game")
            ds.Tables(0).Columns.Add(dcGame)
            Dim dcEFF As New DataColumn("EFF", GetType(Double))
            ds.Tables(0).Columns.Add(dcEFF)

            Dim cn As OracleConnection
            Try
                wsclient.OpenConnection("db_09", "<password>", "cudbsid")
                cn = wsclient.Connection
            Catch ex As Exception
                Response.Write("Fatal Error: Unable to contact the Web Service or Database")
                Exit Sub
            End Try

            ' Every player row issues its own query on the shared connection cn.
            For Each dr As DataRow In ds.Tables(0).Rows
                Game = 0
                sqlPerform = "Select * From Perform Where Pid=:Pid"
                Dim cmd As New OracleCommand(sqlPerform, cn)
                cmd.Parameters.Add("Pid", ds.Tables(0).Rows(i)("Pid"))
                reader = cmd.ExecuteReader()
                While reader.Read()
                    FTM = reader("FTM")
                    FTA = reader("FTA")
                    THREEPTM = reader("THREEPTM")
                    THREEPTA = reader("THREEPTA")
                    FGM = reader("FGM")
                    FGA = reader("FGA")
                    REB = reader("REB") + reader("OREB")
                    BLK = reader("BLK")
                    AST = reader("AST")
                    ST = reader("ST")
                    Turnover = reader("Turnover")

                    ' For example FTM 2, THREEPTM 1, FGM 3 gives 2 + 3 + 6 = 11 points.
                    Pts = FTM + THREEPTM * 3 + FGM * 2
                    ' With 11 points, REB 5, AST 4, ST 1, BLK 0, FGA 7, FTA 3, Turnover 2:
                    ' 11+5+4+1+0-4-1-2 = 14 for that game.
                    EFF = EFF + (Pts + REB + AST + ST + BLK - (FGA - FGM) - (FTA - FTM) - Turnover)

                    Game = Game + 1

                End While
                reader.Close()
                ' The command is run again only to test whether the player has any Perform rows.
                reader = cmd.ExecuteReader
                If (reader.Read()) Then
                    ds.Tables(0).Rows(i)("Game") = Game
                    ' EFF is an Integer total, and "/" yields a Double average. Games of 14 and 10
                    ' store 24 / 2 = 12.
                    ds.Tables(0).Rows(i)("EFF") = EFF / Game
                Else
                    ' Delete marks the row as deleted instead of removing it, so the index i stays
                    ' aligned with the For Each. The default DataView then hides the row.
                    ds.Tables(0).Rows(i).Delete()
                End If
                reader.Close()
                i = i + 1
                ' The counters live outside the loop, so EFF must return to zero; otherwise one
                ' player's total would carry into the next.
                FTM = 0
                FTA = 0
                THREEPTM = 0
                THREEPTA = 0
                FGM = 0
                FGA = 0
                REB = 0
                BLK = 0
                AST = 0
                ST = 0
                Turnover = 0
                Pts = 0
                EFF = 0
            Next
            wsclient.closeConnection()

            Dim DV As DataView = New DataView(ds.Tables(0))
            DV.Sort = " EFF DESC"
            DataGrid1.DataSource = DV
            DataGrid1.DataBind()


            '-----------Page Format-------
            Label2.Text = "Efficiency: The Daily Recap"
        End If
    End Sub

    ''' <summary>
    ''' Opens its own connection from a fixed connection string and fills a new DataSet with
    ''' SQLcmd's rows under TabName. The connection is closed only after Fill returns.
    ''' </summary>
    Function Create_dataset(ByVal SQLcmd As String, _
                        ByVal TabName As String) As DataSet
        Dim strconn As String = " Data Source=cudbsid;User Id=db_09;Password=<password>"
        Dim Conn As New OracleConnection(strconn)
        Conn.Open()
        Dim ds As New DataSet
        Dim da As New OracleDataAdapter(SQLcmd, Conn)
        da.Fill(ds, TabName)
        Create_dataset = ds
        Conn.Close()
    End Function


End Class

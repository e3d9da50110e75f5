' Builds a table of per-team statistics on the first page load and lets a button switch between
' two panels. Page_Load reads the team names through Create_dataset and adds computed columns to
' that table. Then, over the connection that wsclient opens, it counts each team's matches and
' sums its players' Perform rows twice: once for matches at the team's own field and once for
' matches elsewhere. Per-game averages and shooting ratios go back into each team's row, and the
' table is bound to both grids. Button1_Click only toggles the panels and the heading and queries
' nothing.
Imports Oracle.DataAccess.Client
Public Class SortedTeam_Stats
    Inherits System.Web.UI.Page

    ''' <summary>
    ''' Each request has its own instance, made in Page_Init.
    ''' </summary>
    Protected wsclient As ODPService
#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Protected WithEvents DropDownList1 As System.Web.UI.WebControls.DropDownList
    Protected WithEvents Label1 As System.Web.UI.WebControls.Label
    Protected WithEvents Button1 As System.Web.UI.WebControls.Button
    Protected WithEvents Table1 As System.Web.UI.HtmlControls.HtmlTable
    Protected WithEvents Panel1 As System.Web.UI.WebControls.Panel
    Protected WithEvents Label2 As System.Web.UI.WebControls.Label
    Protected WithEvents Panel2 As System.Web.UI.WebControls.Panel
    Protected WithEvents Label8 As System.Web.UI.WebControls.Label
    Protected WithEvents Label11 As System.Web.UI.WebControls.Label
    Protected WithEvents Label12 As System.Web.UI.WebControls.Label
    Protected WithEvents DataGrid2 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents DataGrid1 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents Label7 As System.Web.UI.WebControls.Label
    Protected WithEvents Label6 As System.Web.UI.WebControls.Label
    Protected WithEvents Label5 As System.Web.UI.WebControls.Label
    Protected WithEvents Label4 As System.Web.UI.WebControls.Label
    Protected WithEvents Label3 As System.Web.UI.WebControls.Label

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Runs before Page_Load on every request, so wsclient already exists when Page_Load calls
    ''' OpenConnection. The service object is created here, but its connection is opened only in
    ''' Page_Load.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
        wsclient = New ODPService()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' All work happens on the first request only. On postback the grids are not rebound, so
        ' what they show comes from view state.
        If Not Page.IsPostBack Then
            Dim FTM As Integer
            Dim FTA, THREEPTA, THREEPTM, FGA, FGM As Integer
            Dim AST, REB, BLK, ST As Integer
            Dim PTS, ctr11 As Integer
            ' These are running totals for one team, and each Perform row read adds to them. They
            ' are zeroed here and again after each half of the loop body because the same
            ' variables serve every team and both field cases.
            FTM = 0 : FTA = 0 : THREEPTM = 0 : THREEPTA = 0 : FGM = 0 : FGA = 0
            AST = 0 : REB = 0 : BLK = 0 : ST = 0 : PTS = 0 : ctr11 = 0
            Dim TCommand As String = "Select TNAME From Team"
            Dim ParaDataSet As DataSet
            ' Table 0 of the returned set holds one row per team name. The loop below walks these
            ' rows and writes its results back into them.
            ParaDataSet = Create_dataset(TCommand, "Team")
            Dim con1 As OracleConnection
            ' None of the added columns sets a DataType, so DataColumn makes them String columns.
            ' Each rounded number is stored as text, and the DIFF subtractions below turn that
            ' text back into numbers through late binding.
            Dim HomeGdc As DataColumn = New DataColumn("PPGHME")
            ParaDataSet.Tables(0).Columns.Add(HomeGdc)
            Dim OppGdc As DataColumn = New DataColumn("PPGOPP")
            ParaDataSet.Tables(0).Columns.Add(OppGdc)
            Dim DifGdc As DataColumn = New DataColumn("PPGDIFF")
            ParaDataSet.Tables(0).Columns.Add(DifGdc)
            Dim FGHME As DataColumn = New DataColumn("FG%HME")
            ParaDataSet.Tables(0).Columns.Add(FGHME)
            Dim FGOPP As DataColumn = New DataColumn("FG%OPP")
            ParaDataSet.Tables(0).Columns.Add(FGOPP)
            Dim TPMHME1 As DataColumn = New DataColumn("3PT%HME")
            ParaDataSet.Tables(0).Columns.Add(TPMHME1)
            Dim TPMOPP1 As DataColumn = New DataColumn("3PT%OPP")
            ParaDataSet.Tables(0).Columns.Add(TPMOPP1)
            Dim FTHME As DataColumn = New DataColumn("FT%HME")
            ParaDataSet.Tables(0).Columns.Add(FTHME)
            Dim FTOPP As DataColumn = New DataColumn("FT%OPP")
            ParaDataSet.Tables(0).Columns.Add(FTOPP)
            Dim AstHomeGdc As DataColumn = New DataColumn("APGHME")
            ParaDataSet.Tables(0).Columns.Add(AstHomeGdc)
            Dim AstOppGdc As DataColumn = New DataColumn("APGOPP")
            ParaDataSet.Tables(0).Columns.Add(AstOppGdc)
            Dim AstDifGdc As DataColumn = New DataColumn("APGDIFF")
            ParaDataSet.Tables(0).Columns.Add(AstDifGdc)
            Dim RebHomeGdc As DataColumn = New DataColumn("RPGHME")
            ParaDataSet.Tables(0).Columns.Add(RebHomeGdc)
            Dim RebOppGdc As DataColumn = New DataColumn("RPGOPP")
            ParaDataSet.Tables(0).Columns.Add(RebOppGdc)
            Dim RebDifGdc As DataColumn = New DataColumn("RPGDIFF")
            ParaDataSet.Tables(0).Columns.Add(RebDifGdc)
            Dim BlkHomeGdc As DataColumn = New DataColumn("BPGHME")
            ParaDataSet.Tables(0).Columns.Add(BlkHomeGdc)
            Dim BlkOppGdc As DataColumn = New DataColumn("BPGOPP")
            ParaDataSet.Tables(0).Columns.Add(BlkOppGdc)
            Dim BlkDifGdc As DataColumn = New DataColumn("BPGDIFF")
            ParaDataSet.Tables(0).Columns.Add(BlkDifGdc)
            Dim StHomeGdc As DataColumn = New DataColumn("SPGHME")
            ParaDataSet.Tables(0).Columns.Add(StHomeGdc)
            Dim StOppGdc As DataColumn = New DataColumn("SPGOPP")
            ParaDataSet.Tables(0).Columns.Add(StOppGdc)
            Dim StDifGdc As DataColumn = New DataColumn("SPGDIFF")
            ParaDataSet.Tables(0).Columns.Add(StDifGdc)
            Try
                ' If this fails, the message is written and the statistics are not computed.
                wsclient.OpenConnection("DB_USER", "DB_PASSWORD", "DB_SID")
                ' Connection() is read only after OpenConnection succeeds. Every OracleCommand in
                ' the loop runs on this one connection, which closeConnection releases after the
                ' grids are bound.
                con1 = wsclient.Connection()
            Catch ex As Exception
                Response.Write("Fatal Error: Unable to contact the Web Service or Database")
                Exit Sub
            End Try
            Dim Games As Integer
            Games = 0
            ' ctr11 counts the passes alongside the For Each, so Rows(ctr11) is the same row as
            ' row. It must advance exactly once per pass, at the end of the body.
            For Each row As DataRow In ParaDataSet.Tables(0).Rows
                Dim Match_Query As String
                Dim Match_Com As OracleCommand
                Dim MatchRdr As OracleDataReader
                Dim Query As String
                Dim Com As OracleCommand
                Dim Rdr As OracleDataReader
                ' The same team name is bound to two parameters, one for each side of the OR. Only
                ' the number of rows returned is used; FNAME itself is never read.
                Match_Query = "Select Match.FNAME From MATCH  Where MATCH.WNAME=:tname1 OR MATCH.LNAME=:tname2"
                Match_Com = New OracleCommand(Match_Query, con1)
                Match_Com.Parameters.Add(New OracleParameter("tname1", ParaDataSet.Tables(0).Rows(ctr11)("TNAME")))
                Match_Com.Parameters.Add(New OracleParameter("tname2", ParaDataSet.Tables(0).Rows(ctr11)("TNAME")))
                MatchRdr = Match_Com.ExecuteReader()
                ' Games counts every MATCH row where this team is winner or loser. It is the
                ' per-game divisor for both the home and away figures.
                While MatchRdr.Read()
                    Games = Games + 1
                End While
                MatchRdr.Close()
                Match_Com.Dispose()
                ' These are the home figures: the team's players' Perform rows for matches played
                ' at the team's own field, where Team.FNAME = Match.FNAME and Perform is tied to
                ' the match by field and date. DISTINCT keeps each Player.Pid plus Perform row
                ' once, even when the join to the other tables repeats it.
                Query = "Select distinct Player.Pid,Perform.* From Perform,Match,Player,Team,Field Where Perform.Pid=Player.Pid AND Perform.FNAME=Match.FNAME ANd Perform.playdate=Match.playdate  AND Player.TNAME=Team.TNAME AND Team.FNAME=Match.FNAME AND Player.TNAME=:tname"
                Com = New OracleCommand(Query, con1)
                Com.Parameters.Add(New OracleParameter("tname", ParaDataSet.Tables(0).Rows(ctr11)("TNAME")))
                Rdr = Com.ExecuteReader()
                While Rdr.Read()
                    ' Each column comes back as Object and is added to an Integer through late
                    ' binding. A DBNull in any stat column would make that conversion throw.
                    FTM = FTM + Rdr("FTM")
                    FTA = FTA + Rdr("FTA")
                    THREEPTA = THREEPTA + Rdr("THREEPTA")
                    THREEPTM = THREEPTM + Rdr("THREEPTM")
                    FGA = FGA + Rdr("FGA")
                    FGM = FGM + Rdr("FGM")
                    AST = AST + Rdr("AST")
                    ' Rebounds add REB and OREB from each row, so 6 and 2 give 8.
                    REB = REB + (Rdr("REB") + Rdr("OREB"))
                    BLK = BLK + Rdr("BLK")
                    ST = ST + Rdr("ST")
                End While
                Rdr.Close()
                Com.Dispose()
                ' Points count made free throws as 1, THREEPTM as 3 and FGM as 2. For example, FTM
                ' 10, THREEPTM 4 and FGM 20 give 10 + 12 + 40 = 62, and with Games 5 the average
                ' is 12.4.
                PTS = FTM + THREEPTM * 3 + FGM * 2
                ' A zero total writes 0 without dividing. The ratio checks below test the attempts
                ' count instead, so their divisor is never zero.
                If PTS = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("PPGHME") = 0
                Else
                    ParaDataSet.Tables(0).Rows(ctr11)("PPGHME") = Math.Round(PTS / Games, 2)
                End If
                If FGA = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("FG%HME") = 0
                Else
                    ' Shooting figures are ratios from 0 to 1 rounded to two places, not
                    ' percentages times 100. For example, FGM 20 of FGA 45 gives 0.444, which
                    ' rounds to 0.44.
                    ParaDataSet.Tables(0).Rows(ctr11)("FG%HME") = Math.Round(FGM / FGA, 2)
                End If
                If THREEPTA = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("3PT%HME") = 0
                Else
                    ParaDataSet.Tables(0).Rows(ctr11)("3PT%HME") = Math.Round(THREEPTM / THREEPTA, 2)
                End If
                If FTA = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("FT%HME") = 0
                Else
                    ParaDataSet.Tables(0).Rows(ctr11)("FT%HME") = Math.Round(FTM / FTA, 2)
                End If
                If AST = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("APGHME") = 0
                Else
                    ParaDataSet.Tables(0).Rows(ctr11)("APGHME") = Math.Round(AST / Games, 2)
                End If
                If REB = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("RPGHME") = 0
                Else
                    ParaDataSet.Tables(0).Rows(ctr11)("RPGHME") = Math.Round(REB / Games, 2)
                End If
                If BLK = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("BPGHME") = 0
                Else
                    ParaDataSet.Tables(0).Rows(ctr11)("BPGHME") = Math.Round(BLK / Games, 2)
                End If
                If ST = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("SPGHME") = 0
                Else
                    ParaDataSet.Tables(0).Rows(ctr11)("SPGHME") = Math.Round(ST / Games, 2)
                End If
                ' The totals are cleared so the away query below starts from zero. Games is kept,
                ' since both halves divide by it.
                FTM = 0 : FTA = 0 : THREEPTA = 0 : THREEPTM = 0 : FGA = 0 : FGM = 0 : AST = 0
                REB = 0 : BLK = 0 : ST = 0 : PTS = 0

                Dim QueryOpp As String
                Dim ComOpp As OracleCommand
                Dim RdrOpp As OracleDataReader
                ' This query matches the home query except for Team.FNAME != Match.FNAME. It sums
                ' the same team's players at matches on other fields, and its results fill the OPP
                ' columns.
                QueryOpp = "Select distinct Player.Pid,Perform.* From Perform,Match,Player,Team,Field Where Perform.Pid=Player.Pid AND Perform.FNAME=Match.FNAME ANd Perform.playdate=Match.playdate  AND Player.TNAME=Team.TNAME AND Team.FNAME!=Match.FNAME AND Player.TNAME=:tname"
                ComOpp = New OracleCommand(QueryOpp, con1)
                ComOpp.Parameters.Add(New OracleParameter("tname", ParaDataSet.Tables(0).Rows(ctr11)("TNAME")))
                RdrOpp = ComOpp.ExecuteReader()
                While RdrOpp.Read
                    FTM = FTM + RdrOpp("FTM")
                    FTA = FTA + RdrOpp("FTA")
                    THREEPTA = THREEPTA + RdrOpp("THREEPTA")
                    THREEPTM = THREEPTM + RdrOpp("THREEPTM")
                    FGA = FGA + RdrOpp("FGA")
                    FGM = FGM + RdrOpp("FGM")
                    AST = AST + RdrOpp("AST")
                    REB = REB + (RdrOpp("REB") + RdrOpp("OREB"))
                    BLK = BLK + RdrOpp("BLK")
                    ST = ST + RdrOpp("ST")
                End While
                RdrOpp.Close()
                ComOpp.Dispose()
                PTS = FTM + THREEPTM * 3 + FGM * 2
                If PTS = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("PPGOPP") = 0
                Else
                    ParaDataSet.Tables(0).Rows(ctr11)("PPGOPP") = Math.Round(PTS / Games, 2)
                End If
                ' Each DIFF value is the stored home value minus the stored OPP value. Only
                ' PPGDIFF is rounded again; the other DIFF columns take the raw difference, for
                ' example 12.4 - 10.15 = 2.25, which may carry extra digits.
                ParaDataSet.Tables(0).Rows(ctr11)("PPGDIFF") = Math.Round(ParaDataSet.Tables(0).Rows(ctr11)("PPGHME") - ParaDataSet.Tables(0).Rows(ctr11)("PPGOPP"), 2)
                If FGA = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("FG%OPP") = 0
                Else
                    ParaDataSet.Tables(0).Rows(ctr11)("FG%OPP") = Math.Round(FGM / FGA, 2)
                End If
                If THREEPTA = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("3PT%OPP") = 0
                Else
                    ParaDataSet.Tables(0).Rows(ctr11)("3PT%OPP") = Math.Round(THREEPTM / THREEPTA, 2)
                End If
                If FTA = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("FT%OPP") = 0
                Else
                    ParaDataSet.Tables(0).Rows(ctr11)("FT%OPP") = Math.Round(FTM / FTA, 2)
                End If
                If AST = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("APGOPP") = 0
                Else
                    ParaDataSet.Tables(0).Rows(ctr11)("APGOPP") = Math.Round(AST / Games, 2)
                End If
                ParaDataSet.Tables(0).Rows(ctr11)("APGDIFF") = ParaDataSet.Tables(0).Rows(ctr11)("APGHME") - ParaDataSet.Tables(0).Rows(ctr11)("APGOPP")
                If REB = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("RPGOPP") = 0
                Else
                    ParaDataSet.Tables(0).Rows(ctr11)("RPGOPP") = Math.Round(REB / Games, 2)
                End If
                ParaDataSet.Tables(0).Rows(ctr11)("RPGDIFF") = ParaDataSet.Tables(0).Rows(ctr11)("RPGHME") - ParaDataSet.Tables(0).Rows(ctr11)("RPGOPP")
                If BLK = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("BPGOPP") = 0
                Else
                    ParaDataSet.Tables(0).Rows(ctr11)("BPGOPP") = Math.Round(BLK / Games, 2)
                End If
                ParaDataSet.Tables(0).Rows(ctr11)("BPGDIFF") = ParaDataSet.Tables(0).Rows(ctr11)("BPGHME") - ParaDataSet.Tables(0).Rows(ctr11)("BPGOPP")
                If ST = 0 Then
                    ParaDataSet.Tables(0).Rows(ctr11)("SPGOPP") = 0
                Else
                    ParaDataSet.Tables(0).Rows(ctr11)("SPGOPP") = Math.Round(ST / Games, 2)
                End If
                ParaDataSet.Tables(0).Rows(ctr11)("SPGDIFF") = ParaDataSet.Tables(0).Rows(ctr11)("SPGHME") - ParaDataSet.Tables(0).Rows(ctr11)("SPGOPP")
                ' Games and the totals are shared across loop passes, so they are cleared before
                ' the next team.
                Games = 0
                ' This keeps the row index in step with the For Each before the totals are cleared
                ' for the next team.
                ctr11 = ctr11 + 1
                FTM = 0 : FTA = 0 : THREEPTA = 0 : THREEPTM = 0 : FGA = 0 : FGM = 0 : AST = 0
                REB = 0 : BLK = 0 : ST = 0 : PTS = 0
            Next row
            ' Both grids are bound to the same data set, whose only table is the team table filled
            ' above.
            DataGrid1.DataSource = ParaDataSet
            DataGrid1.DataBind()
            DataGrid2.DataSource = ParaDataSet
            DataGrid2.DataBind()
            Label2.Text = "Team Offensive Statistics"
            ' The service connection is closed once, after every team's commands have run on it.
            wsclient.closeConnection()
            ' The page opens on Panel1 with the offensive heading, the same state Button1_Click
            ' sets when the value is "1".
            Panel1.Visible = True
            Panel2.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Runs SQLcmd on its own OracleConnection, separate from wsclient's, and fills a new DataSet.
    ''' It closes the connection before returning, so the caller gets a disconnected copy it can add
    ''' columns to.
    ''' </summary>
    Public Function Create_dataset(ByVal SQLcmd As String, ByVal TabName As String) As DataSet
        Dim ConStr As String = "" + " Data Source=DB_SID" + ";User Id=DB_USER" + ";Password=DB_PASSWORD"
        Dim ODPCon As New OracleConnection(ConStr)
        ODPCon.Open()
        Dim ODPDataSet As New DataSet()
        Dim ODPDataAdapter As New OracleDataAdapter(SQLcmd, ODPCon)
        ' Fill creates the only table in the new DataSet and names it TabName, which is why
        ' Page_Load can reach it as Tables(0).
        ODPDataAdapter.Fill(ODPDataSet, TabName)
        Create_dataset = ODPDataSet
        ODPCon.Close()
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The value "1" shows Panel1 with the offensive heading, and any other value shows Panel2
        ' with the defensive heading. Nothing is queried or rebound here.
        If DropDownList1.SelectedValue = "1" Then
            Panel1.Visible = True
            Panel2.Visible = False
            Label2.Text = "Team Offensive Statistics"
        Else
            Panel1.Visible = False
            Panel2.Visible = True
            Label2.Text = "Team Defensive Statistics"
        End If
    End Sub
End Class

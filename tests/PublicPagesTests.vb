<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Reads the seeded league data through the public pages and checks figures the seed fixes, such as
''' the Bears' team statistics.
''' </summary>
Public Class PublicPagesTests

    <Fact>
    Public Sub ChoosingADateListsItsMatchAndOpensTheBoxScore()
        Dim b As New Browser
        b.Open("WebForm1.aspx")
        ' Setting the field and posting back with the list as event target acts as the list's
        ' automatic postback.
        b.Fields("DropDownList1") = "2024-01-13 12:00:00 AM"
        b.PostBack("DropDownList1")
        Assert.Contains("Court: Harbor | Winner: Sharks 34 |", b.Html)
        ' The link posts back and the page redirects; HttpClient follows the redirect and Load
        ' records the final address.
        b.Follow("Box score")
        Assert.EndsWith("ScoreBox.aspx?fname=Harbor&playdate=2024-01-13", b.Url.ToString())
        Assert.Contains("Sharksv.s.Eagles", b.Html)
    End Sub

    <Fact>
    Public Sub BoxScoreAddsPointsAndATotalRowForEachTeam()
        Dim b As New Browser
        b.Open("ScoreBox.aspx?fname=Eastdome&playdate=2024-01-06")
        Dim winner As List(Of String()) = b.Table("DataGrid1")
        ' Column 17 holds the player's name and column 19 the points.
        Assert.Equal("20", winner.Single(Function(row) row(17) = "Adam Lee")(19))
        ' The last row is the team total, with an empty cell between the label and the points.
        Assert.Equal({"TOTAL", "", "36"}, winner.Last().Skip(17))
        Assert.Equal("12", winner.Last()(15))
        Assert.Equal({"TOTAL", "", "28"}, b.Table("DataGrid2").Last().Skip(17))
        b.Open("ScoreBox.aspx?fname=Lakeview&playdate=2024-02-03")
        ' A team without points still gets a total of 0, not an empty cell.
        Assert.Equal({"TOTAL", "", "0"}, b.Table("DataGrid1").Last().Skip(17))
    End Sub

    <Fact>
    Public Sub EfficiencyRankingSortsByNumber()
        Dim b As New Browser
        b.Open("WebForm2.aspx")
        ' The first row is the header.
        Dim rows As List(Of String()) = b.Table("DataGrid1").Skip(1).ToList()
        Assert.Equal({"Adam Lee", "Bears", "2", "28.5"}, rows(0).Skip(1))
        Assert.DoesNotContain(rows, Function(row) row(1) = "Sam Bench")
        Dim eff As List(Of Double) = rows.Select(Function(row) Double.Parse(row(4))).ToList()
        Assert.Contains(5.5, eff)
        ' Sorting must be numeric: as text, descending order would put 5.5 above 28.5, because 5
        ' sorts after 2.
        Assert.Equal(eff.OrderByDescending(Function(x) x), eff)
    End Sub

    <Fact>
    Public Sub TeamStatisticsSwitchFromOffensiveToDefensive()
        Dim b As New Browser
        b.Open("SortedTeam_Stats.aspx")
        Assert.Equal({"Bears", "18", "19.5", "-1.5", "0.55"}, b.Table("DataGrid1").Single(Function(row) row(0) = "Bears").Take(5))
        ' Option 2 switches to the defensive statistics, and only DataGrid2 is then rendered.
        b.Fields("DropDownList1") = "2"
        b.Click("Button1")
        Assert.Contains("Team Defensive Statistics", b.Html)
        Assert.DoesNotContain("id=""DataGrid1""", b.Html)
        Assert.Equal({"Bears", "8.5", "9", "-0.5"}, b.Table("DataGrid2").Single(Function(row) row(0) = "Bears").Take(4))
    End Sub

    <Fact>
    Public Sub PlayerLookUpShowsTheProfile()
        Dim b As New Browser
        b.Submit("Query_Player.aspx", "Button1", "player_name", "Adam Lee")
        Assert.Contains("Age: 24", b.Html)
        Assert.Contains("Birthday: 2000-01-15", b.Html)
    End Sub

    <Fact>
    Public Sub PerformanceLookUpShowsEachGame()
        Dim b As New Browser
        b.Submit("Query_Player_Performance.aspx", "Button1", "player_name", "Adam Lee")
        Assert.Contains("2024-01-06 at Eastdome as Point Guard:", b.Html)
        Assert.Contains("2024-01-27 at Riverside as Point Guard:", b.Html)
    End Sub

    <Fact>
    Public Sub ProfilePageShowsThePlayerOfTheId()
        Dim b As New Browser
        b.Open("Player_profile.aspx?Pid=2")
        Assert.Contains("Name: Ben Chen", b.Html)
    End Sub

    <Fact>
    Public Sub LookUpsOfAMissingNameShowEmptyLists()
        Dim b As New Browser
        For Each page As String In {"Query_Player.aspx", "Query_Player_Performance.aspx"}
            b.Submit(page, "Button1", "player_name", "Nobody Here")
            ' A missing name must give no rows rather than an error.
            Assert.DoesNotContain("<td>", b.Html)
        Next
    End Sub
End Class

Public Class AdminPagesTests

    <Fact>
    Public Sub SignInTakesOnlyAdminAndItsPasswordToTheMenu()
        Dim b As New Browser
        b.Open("admin_login.aspx")
        b.Fields("TextBox1") = "admin"
        b.Fields("TextBox2") = "12345"
        b.Click("login_btn")
        Assert.EndsWith("/admin_login.aspx", b.Url.AbsolutePath)
        b.Fields("TextBox2") = "1234"
        b.Click("login_btn")
        Assert.EndsWith("/admin_manage.aspx", b.Url.AbsolutePath)
        For Each page As String In {"addTeam.aspx", "addplayer.aspx", "WebForm5.aspx", "EditPLAYER.aspx", "EDITPerformance.aspx"}
            Assert.Contains("href=""" & page & """", b.Html)
        Next
    End Sub

    <Fact>
    Public Sub AddedTeamShowsAmongTheTeamsAndTakesItsField()
        Dim b As New Browser
        b.Open("addTeam.aspx")
        b.Fields("DropDownList1") = "Lakeview"
        b.Fields("DropDownList2") = "South"
        b.Fields("TextBox1") = "Lions"
        b.Fields("TextBox2") = "2023-08-01"
        b.Click("Button1")
        Assert.Contains("Add Team Data Success!!", b.Html)
        b.Open("SortedTeam_Stats.aspx")
        Assert.Equal({"Lions", "0", "0", "0"}, b.Table("DataGrid1").Single(Function(row) row(0) = "Lions").Take(4))
        b.Open("addTeam.aspx")
        Assert.DoesNotContain(">Lakeview<", b.Html)
    End Sub

    <Fact>
    Public Sub AddTeamShowsTheDatabaseMessageForABadDate()
        Dim b As New Browser
        b.Open("addTeam.aspx")
        b.Fields("TextBox1") = "Tigers"
        b.Fields("TextBox2") = "someday"
        b.Click("Button1")
        Assert.Matches("<span id=""msg"">[^<]*invalid value", b.Html)
    End Sub

    <Fact>
    Public Sub AddedPlayerCanBeLookedUpWithTheNextId()
        Dim b As New Browser
        b.Open("addplayer.aspx")
        b.Fields("TextBox2") = "Ivy Park"
        b.Fields("TextBox3") = "21"
        b.Fields("TextBox4") = "176"
        b.Fields("TextBox5") = "68"
        b.Fields("TextBox6") = "2003-04-05"
        b.Fields("TextBox7") = "Yilan"
        b.Fields("DropDownList1") = "Eagles"
        b.Fields("DropDownList2") = "Forward"
        b.Click("Button1")
        Assert.Contains("Add Player's data Success!!", b.Html)
        b.Open("Query_Player.aspx")
        b.Fields("player_name") = "Ivy Park"
        b.Click("Button1")
        Assert.Contains("ID: 103", b.Html)
        Assert.Contains("Birthday: 2003-04-05", b.Html)
        Assert.Contains("Team: Eagles", b.Html)
    End Sub

    <Fact>
    Public Sub AddedMatchShowsUnderItsDate()
        Dim b As New Browser
        b.Open("WebForm5.aspx")
        b.Fields("DropDownList1") = "Summit"
        b.Fields("TextBox2") = "2024-03-02"
        b.Fields("TextBox5") = "Comets"
        b.Fields("TextBox6") = "Rockets"
        b.Click("Button1")
        b.Open("WebForm1.aspx")
        b.Fields("DropDownList1") = "2024-03-02 12:00:00 AM"
        b.PostBack("DropDownList1")
        Assert.Contains("Court: Summit | Winner: Comets  |", b.Html)
    End Sub

    <Fact>
    Public Sub EditedPlayerKeepsTheNewValuesThenIsDeleted()
        Dim b As New Browser
        b.Open("EditPLAYER.aspx")
        b.Fields("player_name") = "Tess Editor"
        b.Click("Button1")
        b.Follow("Edit")
        Dim boxes As List(Of String) = b.Fields.Keys.Where(Function(name) name.StartsWith("DataGrid1")).ToList()
        b.Fields(boxes(1)) = "31"
        b.Fields(boxes(4)) = "1994-07-15"
        b.Follow("Update")
        Dim row As String() = b.Table("DataGrid1")(1)
        Assert.Equal({"101", "Tess Editor", "31"}, row.Skip(2).Take(3))
        Assert.StartsWith("1994-07-15", row(7))
        b.Follow("Delete")
        Assert.DoesNotContain(b.Table("DataGrid1"), Function(r) r.Contains("Tess Editor"))
    End Sub

    <Fact>
    Public Sub EditedGameKeepsTheNewValuesThenIsDeleted()
        Dim b As New Browser
        b.Open("EDITPerformance.aspx")
        b.Fields("player_name") = "Perry Former"
        b.Click("Button1")
        Assert.DoesNotContain(">Delete<", b.Html)
        b.Follow("Edit")
        Dim boxes As List(Of String) = b.Fields.Keys.Where(Function(name) name.StartsWith("DataGrid1")).ToList()
        b.Fields(boxes(22)) = "9"
        b.Follow("Update")
        Dim row As String() = b.Table("DataGrid1")(1)
        Assert.Equal({"Tester", "102"}, row.Skip(11).Take(2))
        Assert.Equal("9", row(24))
        b.Follow("Edit")
        b.Follow("Delete")
        Assert.DoesNotContain(b.Table("DataGrid1"), Function(r) r.Contains("Perry Former"))
    End Sub
End Class

''' <summary>
''' Drives the administrator pages through Browser against the running site and its database, then
''' reads each change back on another page to prove it was stored. All tests share that one
''' database, so they rely on the seeded rows and on one another's effects, and run one at a time.
''' The edit tests end by deleting the row they changed.
''' </summary>
Public Class AdminPagesTests

    <Fact>
    Public Sub SignInTakesOnlyAdminAndItsPasswordToTheMenu()
        Dim b As New Browser
        ' The first attempt uses a wrong password and must stay on the sign-in page; Load then
        ' refills Fields from the returned form, so TextBox1 keeps "admin" only because the page
        ' echoes it back.
        b.Submit("admin_login.aspx", "login_btn", "TextBox1", "admin", "TextBox2", "12345")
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
        b.Submit("addTeam.aspx", "Button1", "DropDownList1", "Lakeview", "DropDownList2", "South",
                 "TextBox1", "Lions", "TextBox2", "2023-08-01")
        Assert.Contains("Add Team Data Success!!", b.Html)
        ' North must appear once after the postback, so the region list is not filled a second
        ' time.
        Assert.Single(Regex.Matches(b.Html, ">North<"))
        b.Open("SortedTeam_Stats.aspx")
        ' A new team starts with zeros in the three columns after its name.
        Assert.Equal({"Lions", "0", "0", "0"}, b.Table("DataGrid1").Single(Function(row) row(0) = "Lions").Take(4))
        b.Open("addTeam.aspx")
        ' The field given to the team is no longer offered.
        Assert.DoesNotContain(">Lakeview<", b.Html)
    End Sub

    <Fact>
    Public Sub AddTeamShowsTheDatabaseMessageForABadDate()
        Dim b As New Browser
        b.Submit("addTeam.aspx", "Button1", "TextBox1", "Tigers", "TextBox2", "someday")
        ' The date text goes to the database with no type, so the message shown is the database's
        ' own conversion error.
        Assert.Matches("<span id=""msg"">[^<]*invalid value", b.Html)
    End Sub

    <Fact>
    Public Sub AddedPlayerCanBeLookedUpWithTheNextId()
        Dim b As New Browser
        b.Submit("addplayer.aspx", "Button1", "TextBox2", "Ivy O'Neil", "TextBox3", "21", "TextBox4", "176", "TextBox5", "68",
                 "TextBox6", "2003-04-05", "TextBox7", "Yilan", "DropDownList1", "Eagles", "DropDownList2", "Forward")
        Assert.Contains("Add Player's data Success!!", b.Html)
        Assert.Single(Regex.Matches(b.Html, ">Eagles<"))
        ' The apostrophe checks that the name survives the insert and the lookup as written.
        b.Submit("Query_Player.aspx", "Button1", "player_name", "Ivy O'Neil")
        Assert.Contains("ID: 104", b.Html)
        Assert.Contains("Birthday: 2003-04-05", b.Html)
        Assert.Contains("Team: Eagles", b.Html)
    End Sub

    <Fact>
    Public Sub AddedMatchShowsUnderItsDate()
        Dim b As New Browser
        b.Submit("WebForm5.aspx", "Button1", "DropDownList1", "Summit", "TextBox2", "2024-03-02", "TextBox5", "Comets", "TextBox6", "Rockets")
        Assert.Single(Regex.Matches(b.Html, ">Summit<"))
        b.Open("WebForm1.aspx")
        ' Option values are the dates with a midnight time, as the list renders them.
        b.Fields("DropDownList1") = "2024-03-02 12:00:00 AM"
        b.PostBack("DropDownList1")
        Assert.Contains("Court: Summit | Winner: Comets  |", b.Html)
    End Sub

    <Fact>
    Public Sub EditedPlayerKeepsTheNewValuesThenIsDeleted()
        Dim b As New Browser
        b.Submit("EditPLAYER.aspx", "Button1", "player_name", "Tess Editor")
        b.Follow("Edit")
        Dim boxes As List(Of String) = b.Fields.Keys.Where(Function(name) name.StartsWith("DataGrid1")).ToList()
        b.Fields(boxes(1)) = "31"
        b.Fields(boxes(4)) = "1994-07-15"
        b.Follow("Update")
        Dim row As String() = b.Table("DataGrid1")(1)
        Assert.Equal({"101", "Tess Editor", "31"}, row.Skip(2).Take(3))
        ' StartsWith, as the date cell may carry a time after the date.
        Assert.StartsWith("1994-07-15", row(7))
        b.Follow("Delete")
        Assert.DoesNotContain(b.Table("DataGrid1"), Function(r) r.Contains("Tess Editor"))
    End Sub

    <Fact>
    Public Sub EditedGameKeepsTheNewValuesThenIsDeleted()
        Dim b As New Browser
        b.Submit("EDITPerformance.aspx", "Button1", "player_name", "Perry Former")
        ' Delete only appears once a row is in edit mode, so the game is put back into edit mode
        ' before it is deleted.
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
        Assert.DoesNotContain("Tester", b.Html)
    End Sub
End Class

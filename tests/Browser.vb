''' <summary>
''' Drives the served pages as a browser does: keeps cookies, follows redirects and posts a page's
''' form back with its fields.
''' </summary>
Public Class Browser
    Private Shared ReadOnly Site As New Uri(If(Environment.GetEnvironmentVariable("SITE_URL"), "http://127.0.0.1:8090/"))
    Private ReadOnly client As New HttpClient(New HttpClientHandler With {.CookieContainer = New CookieContainer})
    Public Property Url As Uri
    Public Property Html As String
    ''' <summary>The form's inputs and selects, by name, as they would be posted.</summary>
    Public ReadOnly Property Fields As New Dictionary(Of String, String)

    Public Sub Open(ByVal page As String)
        Load(client.GetAsync(New Uri(Site, page)).Result)
    End Sub

    ''' <summary>Opens the page, fills in the named fields and clicks the button.</summary>
    Public Sub Submit(ByVal page As String, ByVal button As String, ByVal ParamArray namesAndValues() As String)
        Open(page)
        For i As Integer = 0 To namesAndValues.Length - 1 Step 2
            Fields(namesAndValues(i)) = namesAndValues(i + 1)
        Next
        Click(button)
    End Sub

    Public Sub Click(ByVal button As String)
        Fields(button) = "1"
        PostBack("")
    End Sub

    ''' <summary>Posts back as a link button or a grid command with this text does.</summary>
    Public Sub Follow(ByVal linkText As String)
        PostBack(Regex.Match(WebUtility.HtmlDecode(Html), "__doPostBack\('([^']+)',''\)""[^>]*>" & linkText & "<").Groups(1).Value)
    End Sub

    Public Sub PostBack(ByVal target As String)
        Fields("__EVENTTARGET") = target
        Load(client.PostAsync(Url, New FormUrlEncodedContent(Fields)).Result)
    End Sub

    ''' <summary>The cells of each row of the table with this id.</summary>
    Public Function Table(ByVal id As String) As List(Of String())
        Dim body As String = Regex.Match(Html, "<table[^>]* id=""" & id & """.*?</table>", RegexOptions.Singleline).Value
        Return Regex.Matches(body, "<tr.*?</tr>", RegexOptions.Singleline).Select(
            Function(row) Regex.Matches(row.Value, "<td.*?</td>", RegexOptions.Singleline).Select(
                Function(cell) WebUtility.HtmlDecode(Regex.Replace(cell.Value, "<[^>]*>", "")).Trim()).ToArray()).ToList()
    End Function

    Private Sub Load(ByVal response As HttpResponseMessage)
        Url = response.RequestMessage.RequestUri
        Html = response.Content.ReadAsStringAsync().Result
        Assert.True(response.IsSuccessStatusCode, Html)
        Fields.Clear()
        For Each input As Match In Regex.Matches(Html, "<input [^>]*name=""([^""]+)""[^>]*>")
            If Not Regex.IsMatch(input.Value, "type=""(submit|button)""") Then
                Fields(input.Groups(1).Value) = WebUtility.HtmlDecode(Regex.Match(input.Value, "value=""([^""]*)""").Groups(1).Value)
            End If
        Next
        For Each list As Match In Regex.Matches(Html, "<select name=""([^""]+)"".*?</select>", RegexOptions.Singleline)
            Dim selected As Match = Regex.Match(list.Value, "<option selected=""selected"" value=""([^""]*)""")
            If Not selected.Success Then selected = Regex.Match(list.Value, "<option value=""([^""]*)""")
            Fields(list.Groups(1).Value) = WebUtility.HtmlDecode(selected.Groups(1).Value)
        Next
    End Sub
End Class

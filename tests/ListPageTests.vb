Imports System.Text.RegularExpressions

'
' Application details list: pager, records per page, sort, master record, export, rights
'
Public Class ListPageTests

    ' A fresh Application ("App<id>") with details "D<id>-01".. (Sort = i * 7 Mod 25); returns its id
    Private Shared Function NewApplication(ByVal count As Integer) As Integer
        ' The id is known only after the insert, so the row is renamed "App<id>" afterwards,
        ' giving each application a name no other test shares.
        Dim id As Integer = SiteClient.Insert("INSERT INTO [dbo].[Application] ([ApplicationName]) VALUES ('App')")
        SiteClient.Execute("UPDATE [dbo].[Application] SET [ApplicationName] = @p0 WHERE [ApplicationID] = @p1", "App" & id, id)
        For i As Integer = 1 To count
            ' Titles are "D<id>-NN", and Sort is i * 7 Mod 25; because 7 and 25 share no factor, i
            ' = 1..25 gives each of 0..24 exactly once, in an order unlike insertion order (for
            ' example i = 4 gives 28 Mod 25 = 3 and i = 25 gives 0).
            SiteClient.Execute("INSERT INTO [dbo].[ApplicationDetails] ([ApplicationID], [Tittle_EN], [Sort], [Show], [UserID_Add]) VALUES (@p0, @p1, @p2, 1, 1)", id, "D" & id & "-" & i.ToString("00"), (i * 7) Mod 25)
        Next
        Return id
    End Function

    Private Shared Function MasterUrl(ByVal id As Object) As String
        Return "ApplicationDetailslist.aspx?showmaster=Application&ApplicationID=" & id
    End Function

    ' Numbers of the application's detail rows on the page, in page order
    Private Shared Function Rows(ByVal html As String, ByVal id As Integer) As String
        ' Captures the two digits of each of this application's titles and CInt drops the leading
        ' zero, so "D12-03" yields 3; titles of other applications on the page are ignored.
        Return String.Join(",", Regex.Matches(html, ">D" & id & "-(\d\d)</div>").Cast(Of Match)().Select(Function(m) CInt(m.Groups(1).Value)))
    End Function

    Private Shared Function Range(ByVal first As Integer, ByVal last As Integer) As String
        ' Gives the expected Rows string, for example Range(21, 25) = "21,22,23,24,25".
        Return String.Join(",", Enumerable.Range(first, last - first + 1))
    End Function

    <Fact>
    Public Sub PagerRecordsPerPageAndSort()
        Dim id As Integer = NewApplication(25)
        Dim client As New SiteClient
        client.Login()
        Dim html As String = client.GetPage(MasterUrl(id))
        ' A page holds 20 rows, so 25 details make 2 pages and the next link starts at row 21.
        Assert.Equal(Range(1, 20), Rows(html, id))
        Assert.Contains("name=""pageno"" id=""pageno"" value=""1""", html)
        Assert.Contains("&nbsp;of&nbsp;2</span>", html)
        Assert.Contains("<a href=""ApplicationDetailslist.aspx?start=21""><img src=""aspximages/next.gif""", html)
        ' The URL has no showmaster, yet only this application's rows appear, so the master filter
        ' is kept between requests.
        Assert.Equal(Range(21, 25), Rows(client.GetPage("ApplicationDetailslist.aspx?start=21"), id))

        Assert.Equal(Range(1, 25), Rows(client.GetPage("ApplicationDetailslist.aspx?RecPerPage=50"), id))
        ' A plain request still shows all 25 rows with 50 selected, so the records-per-page choice
        ' persists.
        html = client.GetPage("ApplicationDetailslist.aspx")
        Assert.Equal(Range(1, 25), Rows(html, id))
        Assert.Contains("<option value=""50"" selected=""selected"">", html)

        ' The rows ordered by Sort value: i = 25 (Sort 0), then 18 (126 Mod 25 = 1), then 11 (77
        ' Mod 25 = 2), and so on.
        Dim ascending As String = String.Join(",", Enumerable.Range(1, 25).OrderBy(Function(i) (i * 7) Mod 25))
        Assert.Equal(ascending, Rows(client.GetPage("ApplicationDetailslist.aspx?order=Sort"), id))
        ' Asking for the same order again reverses it, and the header link then offers ASC.
        html = client.GetPage("ApplicationDetailslist.aspx?order=Sort")
        Assert.Equal(String.Join(",", ascending.Split(","c).Reverse()), Rows(html, id))
        Assert.Contains("ApplicationDetailslist.aspx?order=Sort&ordertype=ASC", html)
        ' resetsort goes back to insertion order; 50 per page still applies, so all 25 rows show.
        Assert.Equal(Range(1, 25), Rows(client.GetPage("ApplicationDetailslist.aspx?cmd=resetsort"), id))
    End Sub

    <Fact>
    Public Sub MasterRecordFiltersTheListUntilReset()
        Dim id As Integer = NewApplication(2)
        Dim other As Integer = NewApplication(1)
        Dim client As New SiteClient
        client.Login()
        Dim html As String = client.GetPage(MasterUrl(id))
        Assert.Contains("Master Record: Application", html)
        Assert.Contains("<tbody><tr><td><div>" & id & "</div></td><td><div>App" & id & "</div></td></tr></tbody>", html)
        Assert.Equal("1,2", Rows(html, id))
        Assert.Contains("<div>App" & id & "</div>" & vbCrLf & "<a name=""ApplicationDetails_list_row_1""", html)
        ' The other application's detail rows are filtered out.
        Assert.Equal("", Rows(html, other))

        ' The print export keeps the master record and its filter but drops the menu and the
        ' pager.
        html = client.GetPage("ApplicationDetailslist.aspx?export=print")
        Assert.DoesNotContain("class=""ewMenu""", html)
        Assert.DoesNotContain("ewpagerform", html)
        Assert.Contains("<div>App" & id & "</div></td></tr></tbody>", html)
        Assert.Equal("1,2", Rows(html, id))

        ' resetall clears the master record, and the pager's total is compared with the row count
        ' of the whole ApplicationDetails table.
        html = client.GetPage("ApplicationDetailslist.aspx?cmd=resetall")
        Assert.DoesNotContain("Master Record", html)
        Assert.Contains("&nbsp;of&nbsp;" & SiteClient.Scalar("SELECT COUNT(*) FROM [dbo].[ApplicationDetails]") & "</span>", html)

        ' Adding 1000 to the newest id gives a key that this test expects to match no application,
        ' so the list shows "No records found" without a master record.
        html = client.GetPage(MasterUrl(other + 1000))
        Assert.EndsWith("/admin/ApplicationDetailslist.aspx", client.LastUrl)
        Assert.Contains("<p class=""ewErrorMessage"">No records found</p>", html)
        Assert.DoesNotContain("Master Record", html)
    End Sub

    <Fact>
    Public Sub RowLinksFollowTheRightsAndListNeedsTheListRight()
        Dim id As Integer = NewApplication(1)
        ' With the right 8 alone the rows are listed, but no row links and no add link are shown.
        Dim client As SiteClient = SiteClient.UserWithRights("ApplicationDetails", 8)
        Dim html As String = client.GetPage(MasterUrl(id))
        Assert.Equal("1", Rows(html, id))
        Assert.DoesNotContain("ewRowLink", html)
        Assert.DoesNotContain("ApplicationDetailsadd.aspx", html)

        ' With 32 alone the list is refused, and the user is sent to login.aspx.
        client = SiteClient.UserWithRights("ApplicationDetails", 32)
        client.GetPage(MasterUrl(id))
        Assert.EndsWith("/admin/login.aspx", client.LastUrl)
    End Sub
End Class

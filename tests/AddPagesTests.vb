'
' Add pages: user type, transport company, booking client
'
Public Class AddPagesTests

    ''' <summary>
    ''' Appends the first eight hex digits of a new GUID to the prefix, so rows left by earlier runs
    ''' never match and the COUNT queries below see only this test's row.
    ''' </summary>
    Private Shared Function Unique(ByVal prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ''' <summary>
    ''' Each test gets its own logged-in client, so cookies and LastUrl never carry over from one
    ''' test to another.
    ''' </summary>
    Private Shared Function Admin() As SiteClient
        Dim client As New SiteClient
        client.Login()
        Return client
    End Function

    ' The page's form, posting a_add = A back to the page
    Private Shared Function OpenForm(ByVal client As SiteClient, ByVal page As String) As String
        Dim html As String = client.GetPage(page)
        ' The form must post back to the page itself, so the fields the tests post by hand reach
        ' the same handler the rendered form would use.
        Assert.Contains("action=""" & page & """ method=""post""", html)
        Assert.Contains("<input type=""hidden"" name=""a_add"" id=""a_add"" value=""A"">", html)
        Return html
    End Function

    <Fact>
    Public Sub UserTypeIsAddedAndTheListGetsTheMessage()
        Dim client As SiteClient = Admin()
        Dim html As String = OpenForm(client, "UserTypeadd.aspx")
        Assert.Contains("name=""x_UserTypeName""", html)
        Assert.Contains("name=""x_Sort""", html)
        Assert.Contains("<input type=""checkbox"" name=""x_Show""", html)
        Dim name As String = Unique("Type ")
        ' After the post, LastUrl holds the address the client ended on; a successful add sends it
        ' on to the list page.
        client.PostForm("UserTypeadd.aspx", New Dictionary(Of String, String) From {{"a_add", "A"}, {"x_UserTypeName", name}, {"x_Sort", "7"}, {"x_Show", "1"}})
        Assert.EndsWith("/admin/UserTypelist.aspx", client.LastUrl)
        ' The filter on Show = 1 proves the checkbox value "1" was stored as shown, and Sort must
        ' come back as the posted 7.
        Assert.Equal(7, Convert.ToInt32(SiteClient.Scalar("SELECT [Sort] FROM [dbo].[UserType] WHERE [UserTypeName] = @p0 AND [Show] = 1", name)))
        ' The message is looked for on a later, unrelated page load, so it has to survive the
        ' redirect until some page renders it.
        Assert.Contains("<p class=""ewSuccessMessage"">Add succeeded</p>", client.GetPage("blankpage.aspx"))
        ' The No option posts "0": the type is stored hidden
        name = Unique("Type ")
        client.PostForm("UserTypeadd.aspx", New Dictionary(Of String, String) From {{"a_add", "A"}, {"x_UserTypeName", name}, {"x_Sort", "8"}, {"x_Show", "0"}})
        ' Counts instead of reading Sort, because only the stored Show value matters for this
        ' second row.
        Assert.Equal(1, Convert.ToInt32(SiteClient.Scalar("SELECT COUNT(*) FROM [dbo].[UserType] WHERE [UserTypeName] = @p0 AND [Show] = 0", name)))
    End Sub

    <Fact>
    Public Sub TransportCompanyIsAddedWithItsDate()
        Dim client As SiteClient = Admin()
        Assert.Contains("name=""x_Date_Edit""", OpenForm(client, "TransportCompanyadd.aspx"))
        Dim name As String = Unique("Bus ")
        ' Empty strings leave the editor and edit date blank; the query below pins Sort,
        ' UserID_Add and Show, so a wrong stored value in any of them leaves no row to match.
        client.PostForm("TransportCompanyadd.aspx", New Dictionary(Of String, String) From {{"a_add", "A"}, {"x_TransportCompanyName", name}, {"x_Sort", "3"}, {"x_UserID_Add", "1"}, {"x_Date_Add", "2024/05/06"}, {"x_UserID_Edit", ""}, {"x_Date_Edit", ""}, {"x_Show", "0"}})
        Assert.EndsWith("/admin/TransportCompanylist.aspx", client.LastUrl)
        ' The posted date is year first with slashes, and it must be stored as that calendar day
        ' with no time part.
        Assert.Equal(New DateTime(2024, 5, 6), Convert.ToDateTime(SiteClient.Scalar("SELECT [Date_Add] FROM [dbo].[TransportCompany] WHERE [TransportCompanyName] = @p0 AND [Sort] = 3 AND [UserID_Add] = 1 AND [Show] = 0", name)))
    End Sub

    <Fact>
    Public Sub BookingClientIsAdded()
        Dim client As SiteClient = Admin()
        Assert.Contains("name=""x_ClientMail""", OpenForm(client, "BookingClientsadd.aspx"))
        ' A unique local part under a fixed domain passes the page's email check while the count
        ' still isolates this run.
        Dim mail As String = Unique("c") & "@example.com"
        client.PostForm("BookingClientsadd.aspx", New Dictionary(Of String, String) From {{"a_add", "A"}, {"x_ClientMail", mail}})
        Assert.EndsWith("/admin/BookingClientslist.aspx", client.LastUrl)
        Assert.Equal(1, Convert.ToInt32(SiteClient.Scalar("SELECT COUNT(*) FROM [dbo].[BookingClients] WHERE [ClientMail] = @p0", mail)))
    End Sub

    <Fact>
    Public Sub SortThatIsNoIntegerShowsTheFormAgain()
        Dim client As SiteClient = Admin()
        Dim name As String = Unique("Type ")
        ' x_Show is not posted at all; the bad Sort must stop the insert and the page must render
        ' the form again instead of redirecting.
        Dim html As String = client.PostForm("UserTypeadd.aspx", New Dictionary(Of String, String) From {{"a_add", "A"}, {"x_UserTypeName", name}, {"x_Sort", "abc"}})
        Assert.Contains("<p class=""ewErrorMessage"">Incorrect integer value - Sort</p>", html)
        ' Both the name and the rejected Sort text are echoed back into the form so the user can
        ' correct them.
        Assert.Contains("value=""" & name & """", html)
        Assert.Contains("value=""abc""", html)
        Assert.Equal(0, Convert.ToInt32(SiteClient.Scalar("SELECT COUNT(*) FROM [dbo].[UserType] WHERE [UserTypeName] = @p0", name)))
    End Sub

    <Fact>
    Public Sub TransportCompanyReportsEveryFieldThatIsNoInteger()
        Dim client As SiteClient = Admin()
        Dim name As String = Unique("Bus ")
        ' Two fields fail in different ways, letters before a digit and a decimal; the expected
        ' message lists both in form order joined by <br />, so validation goes on past the first
        ' failure.
        Dim html As String = client.PostForm("TransportCompanyadd.aspx", New Dictionary(Of String, String) From {{"a_add", "A"}, {"x_TransportCompanyName", name}, {"x_Sort", "x1"}, {"x_UserID_Edit", "2.5"}})
        Assert.Contains("<p class=""ewErrorMessage"">Incorrect integer value - Sort<br />Incorrect integer value - Edited By</p>", html)
        Assert.Equal(0, Convert.ToInt32(SiteClient.Scalar("SELECT COUNT(*) FROM [dbo].[TransportCompany] WHERE [TransportCompanyName] = @p0", name)))
    End Sub

    <Fact>
    Public Sub MailThatIsNoEmailShowsTheFormAgain()
        Dim client As SiteClient = Admin()
        Dim mail As String = Unique("nomail")
        Dim html As String = client.PostForm("BookingClientsadd.aspx", New Dictionary(Of String, String) From {{"a_add", "A"}, {"x_ClientMail", mail}})
        Assert.Contains("<p class=""ewErrorMessage"">Incorrect email - Client Mail</p>", html)
        Assert.Contains("value=""" & mail & """", html)
        Assert.Equal(0, Convert.ToInt32(SiteClient.Scalar("SELECT COUNT(*) FROM [dbo].[BookingClients] WHERE [ClientMail] = @p0", mail)))
    End Sub

    <Fact>
    Public Sub CopyOpensTheFormFilledWithTheRow()
        Dim name As String = Unique("Type ")
        ' The row is inserted straight into the database, and the returned id serves as the copy
        ' key in the query string.
        Dim id As Integer = SiteClient.Insert("INSERT INTO [dbo].[UserType] ([UserTypeName], [Sort], [Show]) VALUES (@p0, 42, 1)", name)
        Dim client As SiteClient = Admin()
        Dim html As String = client.GetPage("UserTypeadd.aspx?UserTypeID=" & id)
        Assert.Contains("value=""" & name & """", html)
        Assert.Contains("value=""42""", html)
        ' The stored Show = 1 must come back as the checkbox with value 1 already checked.
        Assert.Contains("id=""x_Show"" value=""1"" checked=""checked""", html)
    End Sub

    <Fact>
    Public Sub CopyKeyOfNoRowReturnsToTheList()
        Dim client As SiteClient = Admin()
        ' The key is chosen to match no row, so the page has nothing to copy.
        client.GetPage("BookingClientsadd.aspx?BookingClientID=999999")
        Assert.EndsWith("/admin/BookingClientslist.aspx", client.LastUrl)
        ' The error, like the success message, appears on the next page loaded after the redirect.
        Assert.Contains("<p class=""ewErrorMessage"">No records found</p>", client.GetPage("blankpage.aspx"))
    End Sub

    <Fact>
    Public Sub UserWithoutAddRightIsSentToTheList()
        ' A user is given the rights mask 8 for the table; the test expects that mask to refuse
        ' adding.
        Dim client As SiteClient = SiteClient.UserWithRights("UserType", 8)
        Dim name As String = Unique("Type ")
        Dim html As String = client.PostForm("UserTypeadd.aspx", New Dictionary(Of String, String) From {{"a_add", "A"}, {"x_UserTypeName", name}})
        Assert.EndsWith("/admin/UserTypelist.aspx", client.LastUrl)
        ' The field name must be absent from the returned HTML, so the page redirected rather than
        ' rendering the form.
        Assert.DoesNotContain("x_UserTypeName", html)
        Assert.Equal(0, Convert.ToInt32(SiteClient.Scalar("SELECT COUNT(*) FROM [dbo].[UserType] WHERE [UserTypeName] = @p0", name)))
    End Sub
End Class

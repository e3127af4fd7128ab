'
' View pages: social network, main slider, custom view over Users, FAQ
'
Public Class ViewPagesTests

    ''' <summary>
    ''' Adds the first 8 hex digits of a new GUID, so names made by tests running in parallel do not
    ''' collide.
    ''' </summary>
    Private Shared Function Unique(ByVal prefix As String) As String
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    ' A user whose full name the pages show for its id
    Private Shared Function NewUser(ByVal name As String) As Integer
        ' One argument serves both @p0 uses, since Command adds a single parameter for each
        ' argument.
        Return SiteClient.Insert("INSERT INTO [dbo].[Users] ([FullName], [UserName], [Password]) VALUES (@p0, @p0, 'pw')", name)
    End Function

    ''' <summary>
    ''' Signs in with Login's default admin credentials.
    ''' </summary>
    Private Shared Function Admin() As SiteClient
        Dim client As New SiteClient
        client.Login()
        Return client
    End Function

    <Fact>
    Public Sub SocialNetworkViewShowsTheRecordAndItsPrinterFriendlyExport()
        Dim sAdder As String = Unique("Adder "), sName As String = Unique("Net ")
        ' NewUser runs first as an argument, so the adder's id exists before the insert; the fixed
        ' Date_Add must render day first, as 05/03/2024.
        Dim id As Integer = SiteClient.Insert("INSERT INTO [dbo].[SocialNetwork] ([SocialNetworkName], [SocialNetworkIcon], [UserID_Add], [Date_Add]) VALUES (@p0, 'net.png', @p1, @p2)", sName, NewUser(sAdder), New DateTime(2024, 3, 5, 10, 20, 30))
        Dim client As SiteClient = Admin()
        Dim html As String = client.GetPage("SocialNetworkview.aspx?SocialNetworkID=" & id)
        ' The stored icon file name becomes a link under uploads/ around the network's name.
        Assert.Contains("<a href=""uploads/net.png"" target=""_blank"">" & sName & "</a>", html)
        Assert.Contains("<div>" & sAdder & "</div>", html)
        Assert.Contains("<div>05/03/2024 10:20:30</div>", html)
        Assert.Contains("SocialNetworkview.aspx?export=print&SocialNetworkID=" & id & """>Printer Friendly</a>", html)
        Assert.Contains("class=""ewMenu""", html)

        ' The print export links the upload by full URL and removes the menu, the back link and
        ' the printer link.
        html = client.GetPage("SocialNetworkview.aspx?export=print&SocialNetworkID=" & id)
        Assert.Contains(sName, html)
        Assert.Contains("/admin/uploads/net.png", html) ' full URL in the export
        Assert.DoesNotContain("class=""ewMenu""", html)
        Assert.DoesNotContain("Back to List", html)
        Assert.DoesNotContain("Printer Friendly", html)
    End Sub

    <Fact>
    Public Sub MainSliderViewShowsTheSlideWithItsPhoto()
        Dim sEditor As String = Unique("Editor "), sTitle As String = Unique("Slide ")
        ' EndDate 2025-01-31 must render as 31/01/2025; ShowEN is 1 and ShowAR is 0; the editor's
        ' name comes from the inserted user.
        Dim id As Integer = SiteClient.Insert("INSERT INTO [dbo].[Main_Slider] ([TitleEN], [LinkEN], [Photo], [EndDate], [ShowEN], [ShowAR], [UserID_Edit]) VALUES (@p0, 'http://example.com/en', 'slide.jpg', @p1, 1, 0, @p2)", sTitle, New DateTime(2025, 1, 31), NewUser(sEditor))
        Dim html As String = Admin().GetPage("Main_Sliderview.aspx?SliderID=" & id)
        Assert.Contains("<a href=""http://example.com/en"">" & sTitle & "</a>", html)
        Assert.Contains("<a href=""uploads/slide.jpg"" target=""_blank"">slide.jpg</a>", html)
        Assert.Contains("<div>31/01/2025</div>", html)
        Assert.Contains("value=""Y"" checked", html)
        ' The page holds a checked Y option and an N option with no checked marker after its
        ' value.
        Assert.Contains("value=""N"" onclick", html)
        Assert.Contains("<div>" & sEditor & "</div>", html)
    End Sub

    <Fact>
    Public Sub CustomUserViewShowsTheUsersRow()
        Dim sLogin As String = Unique("login")
        ' Every inserted column, the password included, is expected as a plain cell on the view.
        Dim id As Integer = SiteClient.Insert("INSERT INTO [dbo].[Users] ([FullName], [JobTitle], [Email], [Mobile], [UserName], [Password]) VALUES ('Ann Smith', 'Agent', 'ann@example.com', '555-01', @p0, 'secret')", sLogin)
        Dim html As String = Admin().GetPage("Cus_View_Usersview.aspx?UserID=" & id)
        For Each sValue As String In New String() {"Ann Smith", "Agent", "ann@example.com", "555-01", sLogin, "secret"}
            Assert.Contains("<div>" & sValue & "</div>", html)
        Next
        ' The admin sees an edit link for the same UserID.
        Assert.Contains("Cus_View_Usersedit.aspx?UserID=" & id, html)
    End Sub

    <Fact>
    Public Sub FaqViewShowsTheFaqWithItsDictionaryLink()
        Dim sAdder As String = Unique("Adder "), sName As String = Unique("FAQ ")
        Dim id As Integer = SiteClient.Insert("INSERT INTO [dbo].[CompanyFAQ] ([FAQName_Unused], [Sort], [Show], [UserID_Add]) VALUES (@p0, 7, 1, @p1)", sName, NewUser(sAdder))
        Dim html As String = Admin().GetPage("CompanyFAQview.aspx?FAQID=" & id)
        Assert.Contains("<div>" & sName & "</div>", html)
        Assert.Contains("<div>7</div>", html)
        Assert.Contains("value=""Y"" checked", html)
        Assert.Contains("<div>" & sAdder & "</div>", html)
        Assert.Contains("CompanyFAQDictionarylist.aspx?showmaster=CompanyFAQ&FAQID=" & id, html)
    End Sub

    ''' <summary>
    ''' The cases cover unmatched numeric keys, a missing key and a non-numeric key, and each one
    ''' must redirect to its list and queue "No records found".
    ''' </summary>
    <Theory>
    <InlineData("SocialNetworkview.aspx?SocialNetworkID=999999", "SocialNetworklist.aspx")>
    <InlineData("Main_Sliderview.aspx?SliderID=999999", "Main_Sliderlist.aspx")>
    <InlineData("Cus_View_Usersview.aspx", "Cus_View_Userslist.aspx")>
    <InlineData("CompanyFAQview.aspx?FAQID=x", "CompanyFAQlist.aspx")>
    Public Sub KeyMatchingNoRowReturnsToTheListWithTheMessage(ByVal page As String, ByVal list As String)
        Dim client As SiteClient = Admin()
        client.GetPage(page)
        Assert.EndsWith("/admin/" & list, client.LastUrl)
        Assert.Contains("<p class=""ewErrorMessage"">No records found</p>", client.GetPage("blankpage.aspx"))
    End Sub

    <Theory>
    <InlineData("SocialNetwork", "SocialNetworkview.aspx?SocialNetworkID=1")>
    <InlineData("Main_Slider", "Main_Sliderview.aspx?SliderID=1")>
    <InlineData("Cus_View_Users", "Cus_View_Usersview.aspx?UserID=1")>
    <InlineData("CompanyFAQ", "CompanyFAQview.aspx?FAQID=1")>
    Public Sub UserWithoutTheViewRightIsSentToTheList(ByVal table As String, ByVal page As String)
        ' The mask 1 + 2 + 4 + 8 is 15, and this test expects it not to include the view right.
        Dim client As SiteClient = SiteClient.UserWithRights(table, 1 + 2 + 4 + 8)
        client.GetPage(page)
        Assert.EndsWith("/admin/" & table & "list.aspx", client.LastUrl)
        Assert.DoesNotContain("No records found", client.GetPage("blankpage.aspx")) ' sent back before any row is read
    End Sub

    <Fact>
    Public Sub FaqDictionaryLinkNeedsTheListRightOnTheDictionary()
        ' Only the name is set, and the other columns are left to the table's defaults.
        Dim id As Integer = SiteClient.Insert("INSERT INTO [dbo].[CompanyFAQ] ([FAQName_Unused]) VALUES (@p0)", Unique("FAQ "))
        ' The user has only the right 32 on CompanyFAQ and none on the dictionary table, so the
        ' view shows, but neither the dictionary link nor the edit link does.
        Dim html As String = SiteClient.UserWithRights("CompanyFAQ", 32).GetPage("CompanyFAQview.aspx?FAQID=" & id)
        Assert.Contains("View&nbsp;Table: Company FAQ", html)
        Assert.DoesNotContain("CompanyFAQDictionarylist.aspx", html)
        Assert.DoesNotContain("CompanyFAQedit.aspx", html)
    End Sub
End Class

'
' Edit pages: video type (CompanyVideosTypeedit) and flight company dictionary entry
' (FlightCompanyDictionaryedit). Their list pages are not in this site, so a return to the list
' ends in a 404; the queued message is read on blankpage.aspx.
'
Public Class EditPagesTests

    Private Shared Function NewVideoType(ByVal name As String) As Integer
        Return SiteClient.Insert("INSERT INTO [dbo].[CompanyVideosType] ([TypeName], [Sort], [Show]) VALUES (@p0, 5, 1)", name)
    End Function

    ''' <summary>
    ''' Every entry gets FlightCompanyID 3 and LanguageID 1, so the tests below can assert that 3 is
    ''' shown and that LanguageID moves from 1 to 2.
    ''' </summary>
    Private Shared Function NewDictionaryEntry(ByVal name As String) As Integer
        Return SiteClient.Insert("INSERT INTO [dbo].[FlightCompanyDictionary] ([FlightCompanyID], [LanguageID], [Name]) VALUES (3, 1, @p0)", name)
    End Function

    <Fact>
    Public Sub VideoTypeIsShownAndUpdated()
        Dim sName As String = "Type " & Guid.NewGuid().ToString("N")
        ' Two rows share one name, and the second is the control row: the last assertion shows
        ' that the update reached only the row whose key was posted.
        Dim id As Integer = NewVideoType(sName), other As Integer = NewVideoType(sName)
        Dim client As New SiteClient
        client.Login()
        Dim html As String = client.GetPage("CompanyVideosTypeedit.aspx?TypeID=" & id)
        Assert.Contains("value=""" & sName & """", html)
        ' The Show = 1 set by NewVideoType must render as a checked box before the edit.
        Assert.Contains("name=""x_Show"" id=""x_Show"" value=""1"" checked=""checked""", html)
        ' Posts the update as the form would, changing every field: the name gains " new", Sort
        ' goes from 5 to 12 and Show goes from 1 to 0.
        client.PostForm("CompanyVideosTypeedit.aspx", New Dictionary(Of String, String) From {{"a_edit", "U"}, {"x_TypeID", id}, {"x_TypeName", sName & " new"}, {"x_Sort", "12"}, {"x_Show", "0"}})
        ' Send takes the response from a WebException when there is one, so LastUrl still records
        ' where the redirect after success ended, even though that page fails.
        Assert.EndsWith("/admin/CompanyVideosTypelist.aspx", client.LastUrl)
        Assert.Contains("<p class=""ewSuccessMessage"">Update succeeded</p>", client.GetPage("blankpage.aspx"))
        Assert.Equal(sName & " new", SiteClient.Scalar("SELECT [TypeName] FROM [dbo].[CompanyVideosType] WHERE [TypeID] = @p0", id))
        Assert.Equal(12, Convert.ToInt32(SiteClient.Scalar("SELECT [Sort] FROM [dbo].[CompanyVideosType] WHERE [TypeID] = @p0", id)))
        ' The posted "0" must be stored as a false Show value.
        Assert.False(Convert.ToBoolean(SiteClient.Scalar("SELECT [Show] FROM [dbo].[CompanyVideosType] WHERE [TypeID] = @p0", id)))
        ' The twin row with the same name keeps its original TypeName.
        Assert.Equal(sName, SiteClient.Scalar("SELECT [TypeName] FROM [dbo].[CompanyVideosType] WHERE [TypeID] = @p0", other))
    End Sub

    <Fact>
    Public Sub DictionaryEntryIsShownAndUpdated()
        Dim sName As String = "Air " & Guid.NewGuid().ToString("N")
        Dim id As Integer = NewDictionaryEntry(sName)
        Dim client As New SiteClient
        client.Login()
        Dim html As String = client.GetPage("FlightCompanyDictionaryedit.aspx?DictionaryID=" & id)
        ' Name is rendered as textarea content, not as a value attribute, so the match ends at the
        ' closing tag.
        Assert.Contains(">" & sName & "</textarea>", html)
        Assert.Contains("name=""x_FlightCompanyID"" id=""x_FlightCompanyID"" value=""3""", html)
        ' The Name column is posted under the field name x_zName, and LanguageID changes from the
        ' inserted 1 to 2.
        client.PostForm("FlightCompanyDictionaryedit.aspx", New Dictionary(Of String, String) From {{"a_edit", "U"}, {"x_DictionaryID", id}, {"x_FlightCompanyID", "3"}, {"x_LanguageID", "2"}, {"x_zName", sName & " new"}})
        Assert.EndsWith("/admin/FlightCompanyDictionarylist.aspx", client.LastUrl)
        Assert.Contains("Update succeeded", client.GetPage("blankpage.aspx"))
        Assert.Equal(sName & " new", SiteClient.Scalar("SELECT [Name] FROM [dbo].[FlightCompanyDictionary] WHERE [DictionaryID] = @p0", id))
        Assert.Equal(2, Convert.ToInt32(SiteClient.Scalar("SELECT [LanguageID] FROM [dbo].[FlightCompanyDictionary] WHERE [DictionaryID] = @p0", id)))
    End Sub

    <Fact>
    Public Sub SortThatIsNotAnIntegerShowsTheFormAgainAndChangesNothing()
        Dim sName As String = "Type " & Guid.NewGuid().ToString("N")
        Dim id As Integer = NewVideoType(sName)
        Dim client As New SiteClient
        client.Login()
        ' "1x" fails the integer check on Sort, so PostForm returns the form rendered again
        ' instead of following a redirect; x_Show is left out.
        Dim html As String = client.PostForm("CompanyVideosTypeedit.aspx", New Dictionary(Of String, String) From {{"a_edit", "U"}, {"x_TypeID", id}, {"x_TypeName", "changed"}, {"x_Sort", "1x"}})
        ' There is no redirect, so LastUrl stays on the edit page itself.
        Assert.EndsWith("/admin/CompanyVideosTypeedit.aspx", client.LastUrl)
        Assert.Contains("<p class=""ewErrorMessage"">Incorrect integer value - Sort</p>", html)
        ' The rejected input is echoed back into the field so the user can correct it.
        Assert.Contains("value=""1x""", html)
        ' The valid "changed" name was not written either: one invalid field stops the whole
        ' update.
        Assert.Equal(sName, SiteClient.Scalar("SELECT [TypeName] FROM [dbo].[CompanyVideosType] WHERE [TypeID] = @p0", id))
    End Sub

    <Fact>
    Public Sub MissingLanguageIsRefused()
        Dim sName As String = "Air " & Guid.NewGuid().ToString("N")
        Dim id As Integer = NewDictionaryEntry(sName)
        Dim client As New SiteClient
        client.Login()
        ' An empty LanguageID must trip the required-field check before anything is saved.
        Dim html As String = client.PostForm("FlightCompanyDictionaryedit.aspx", New Dictionary(Of String, String) From {{"a_edit", "U"}, {"x_DictionaryID", id}, {"x_FlightCompanyID", "3"}, {"x_LanguageID", ""}, {"x_zName", "changed"}})
        Assert.Contains("Please enter required field - Language ID", html)
        Assert.Equal(sName, SiteClient.Scalar("SELECT [Name] FROM [dbo].[FlightCompanyDictionary] WHERE [DictionaryID] = @p0", id))
    End Sub

    <Fact>
    Public Sub UnknownKeyReturnsToTheListWithNoRecord()
        Dim client As New SiteClient
        client.Login()
        ' A key with no matching row sends the user to the list and queues "No records found" for
        ' the next page that shows messages.
        client.GetPage("FlightCompanyDictionaryedit.aspx?DictionaryID=987654")
        Assert.EndsWith("/admin/FlightCompanyDictionarylist.aspx", client.LastUrl)
        Assert.Contains("<p class=""ewErrorMessage"">No records found</p>", client.GetPage("blankpage.aspx"))
    End Sub

    <Fact>
    Public Sub UserWithoutEditRightGoesToTheList()
        Dim sName As String = "Type " & Guid.NewGuid().ToString("N")
        Dim id As Integer = NewVideoType(sName)
        ' The mask 1 Or 8 Or 32 is 41, and this test expects that set of rights not to allow
        ' editing.
        Dim client As SiteClient = SiteClient.UserWithRights("CompanyVideosType", 1 Or 8 Or 32)
        client.PostForm("CompanyVideosTypeedit.aspx", New Dictionary(Of String, String) From {{"a_edit", "U"}, {"x_TypeID", id}, {"x_TypeName", "changed"}, {"x_Sort", "1"}})
        ' The refused post is redirected to the list instead of showing the form.
        Assert.EndsWith("/admin/CompanyVideosTypelist.aspx", client.LastUrl)
        ' The row keeps its inserted name, so nothing was written.
        Assert.Equal(sName, SiteClient.Scalar("SELECT [TypeName] FROM [dbo].[CompanyVideosType] WHERE [TypeID] = @p0", id))
    End Sub
End Class

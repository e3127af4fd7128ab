'
' Add company dictionary entry (CompanyDictionaryadd.aspx) and FAQ dictionary entry
' (CompanyFAQDictionaryadd.aspx)
'
Public Class DictionaryAddTests

    Private Shared Function Unique(ByVal prefix As String) As String
        ' The same eight-hex-digit suffix keeps names unique per run.
        Return prefix & Guid.NewGuid().ToString("N").Substring(0, 8)
    End Function

    <Fact>
    Public Sub CompanyDictionaryEntryIsAdded()
        Dim sLanguage As String = Unique("Lang")
        ' A fresh language and company give known ids and names that must then appear as options
        ' in the page's dropdowns.
        Dim iLanguageID As Integer = SiteClient.Insert("INSERT INTO [dbo].[Languages] ([LanguageName]) VALUES (@p0)", sLanguage)
        Dim iCompanyID As Integer = SiteClient.Insert("INSERT INTO [dbo].[Company] ([CompanyName]) VALUES (@p0)", sLanguage & " Co")
        Dim client As New SiteClient
        client.Login()
        Dim html As String = client.GetPage("CompanyDictionaryadd.aspx")
        ' Matches allows whitespace around the option text; the name goes into the pattern
        ' unescaped, which works because it holds only letters and hex digits.
        Assert.Matches("<option value=""" & iLanguageID & """>\s*" & sLanguage & "\s*</option>", html)
        Assert.Matches("<option value=""" & iCompanyID & """>\s*" & sLanguage & " Co\s*</option>", html)
        Assert.Contains("action=""CompanyDictionaryadd.aspx"" method=""post""", html)
        Dim sName As String = Unique("Name")
        ' x_zName carries the Name column, as the query below checks.
        client.PostForm("CompanyDictionaryadd.aspx", New Dictionary(Of String, String) From {
            {"a_add", "A"}, {"x_CompanyID", iCompanyID.ToString()}, {"x_LanguageID", iLanguageID.ToString()}, {"x_zName", sName}, {"x_Address", "1 Main St"}})
        Assert.EndsWith("/admin/CompanyDictionarylist.aspx", client.LastUrl) ' list page is not in this site (404)
        ' Filtering on all four posted values proves each landed in its own column.
        Assert.Equal(1, CInt(SiteClient.Scalar("SELECT COUNT(*) FROM [dbo].[CompanyDictionary] WHERE [Name] = @p0 AND [CompanyID] = @p1 AND [LanguageID] = @p2 AND [Address] = '1 Main St'", sName, iCompanyID, iLanguageID)))
        Assert.Contains("<p class=""ewSuccessMessage"">Add succeeded</p>", client.GetPage("blankpage.aspx"))
    End Sub

    <Fact>
    Public Sub CompanyDictionaryEntryWithoutNameIsRefused()
        Dim client As New SiteClient
        client.Login()
        Dim sAddress As String = Unique("Address")
        ' A single space as Name must count as empty, so the row is refused.
        Dim html As String = client.PostForm("CompanyDictionaryadd.aspx", New Dictionary(Of String, String) From {
            {"a_add", "A"}, {"x_CompanyID", "5"}, {"x_LanguageID", "1"}, {"x_zName", " "}, {"x_Address", sAddress}})
        ' A refused add keeps LastUrl on the add page itself, with no redirect.
        Assert.EndsWith("/admin/CompanyDictionaryadd.aspx", client.LastUrl)
        Assert.Contains("<p class=""ewErrorMessage"">Please enter required field - Name</p>", html)
        ' The unique address makes both the echo and the zero count refer to this post alone.
        Assert.Contains("value=""" & sAddress & """", html)
        Assert.Equal(0, CInt(SiteClient.Scalar("SELECT COUNT(*) FROM [dbo].[CompanyDictionary] WHERE [Address] = @p0", sAddress)))
    End Sub

    <Fact>
    Public Sub FAQDictionaryEntryIsAdded()
        Dim client As New SiteClient
        client.Login()
        Dim html As String = client.GetPage("CompanyFAQDictionaryadd.aspx")
        ' Relies on a language with id 2 named Arabic already being in the database.
        Assert.Matches("<option value=""2"">\s*Arabic\s*</option>", html)
        Assert.Contains("action=""CompanyFAQDictionaryadd.aspx"" method=""post""", html) ' the page's form, posting a_add = A
        Assert.Contains("<input type=""hidden"" name=""a_add"" id=""a_add"" value=""A"">", html)
        Dim sQuestion As String = Unique("Question")
        client.PostForm("CompanyFAQDictionaryadd.aspx", New Dictionary(Of String, String) From {
            {"a_add", "A"}, {"x_FAQID", "3"}, {"x_LanguageID", "2"}, {"x_Question", sQuestion}, {"x_Answer", "<p>Yes</p>"}})
        Assert.EndsWith("/admin/CompanyFAQDictionarylist.aspx", client.LastUrl)
        ' The answer markup is compared literally, so it must be stored without encoding.
        Assert.Equal(1, CInt(SiteClient.Scalar("SELECT COUNT(*) FROM [dbo].[CompanyFAQDictionary] WHERE [Question] = @p0 AND [FAQID] = 3 AND [LanguageID] = 2 AND [Answer] = '<p>Yes</p>'", sQuestion)))
        Assert.Contains("<p class=""ewSuccessMessage"">Add succeeded</p>", client.GetPage("blankpage.aspx"))
    End Sub

    <Fact>
    Public Sub FAQDictionaryEntryWithoutQuestionIsRefused()
        Dim client As New SiteClient
        client.Login()
        Dim sAnswer As String = Unique("Answer")
        Dim html As String = client.PostForm("CompanyFAQDictionaryadd.aspx", New Dictionary(Of String, String) From {
            {"a_add", "A"}, {"x_FAQID", "3"}, {"x_LanguageID", "2"}, {"x_Question", ""}, {"x_Answer", sAnswer}})
        Assert.Contains("<p class=""ewErrorMessage"">Please enter required field - Question</p>", html)
        ' The posted language stays selected when the form is shown again.
        Assert.Matches("<option value=""2"" selected=""selected"">", html)
        Assert.Equal(0, CInt(SiteClient.Scalar("SELECT COUNT(*) FROM [dbo].[CompanyFAQDictionary] WHERE [Answer] = @p0", sAnswer)))
    End Sub

    <Fact>
    Public Sub UserWithoutAddRightIsSentToTheList()
        ' The rights mask 8 is given for the FAQ table, and the test expects adding to be refused.
        Dim client As SiteClient = SiteClient.UserWithRights("CompanyFAQDictionary", 8)
        Dim sQuestion As String = Unique("Question")
        ' Only LanguageID and Question are posted; ending on the list page, not a redisplayed
        ' form, tells this refusal apart from a validation failure.
        client.PostForm("CompanyFAQDictionaryadd.aspx", New Dictionary(Of String, String) From {
            {"a_add", "A"}, {"x_LanguageID", "1"}, {"x_Question", sQuestion}})
        Assert.EndsWith("/admin/CompanyFAQDictionarylist.aspx", client.LastUrl)
        Assert.Equal(0, CInt(SiteClient.Scalar("SELECT COUNT(*) FROM [dbo].[CompanyFAQDictionary] WHERE [Question] = @p0", sQuestion)))
    End Sub
End Class

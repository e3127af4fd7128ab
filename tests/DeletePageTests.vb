Imports System.Text.RegularExpressions

'
' Delete page of the company terms dictionary (CompanyTermsDictionarydelete.aspx)
'
Public Class DeletePageTests
    Private Const Page As String = "CompanyTermsDictionarydelete.aspx"

    Private Shared Function AddTerms(ByVal sTerms As String, ByVal iLanguageID As Integer) As Integer
        ' Every row gets CompanyTermsID 7; the tests tell rows apart only by the DictionaryID that
        ' Insert returns.
        Return SiteClient.Insert("INSERT INTO [dbo].[CompanyTermsDictionary] ([CompanyTermsID], [LanguageID], [Terms]) VALUES (7, @p0, @p1)", iLanguageID, sTerms)
    End Function

    Private Shared Function RowExists(ByVal iID As Integer) As Boolean
        ' Compares the count with 1, so it turns False once the row is gone.
        Return Convert.ToInt32(SiteClient.Scalar("SELECT COUNT(*) FROM [dbo].[CompanyTermsDictionary] WHERE [DictionaryID] = @p0", iID)) = 1
    End Function

    ' The hidden fields of the page's form, as the browser posts them
    Private Shared Function FormFields(ByVal html As String) As List(Of KeyValuePair(Of String, String))
        ' Pairs each hidden input's name and value in page order; the pattern needs exactly this
        ' attribute order, so other markup is skipped. A list instead of a dictionary keeps
        ' repeated names such as several key_m fields.
        Return Regex.Matches(html, "<input type=""hidden"" name=""(\w+)"" id=""\w+"" value=""([^""]*)""").Cast(Of Match)().Select(Function(m) New KeyValuePair(Of String, String)(m.Groups(1).Value, m.Groups(2).Value)).ToList()
    End Function

    <Fact>
    Public Sub ListsTheRowsOfTheKeysAndDeletesExactlyThem()
        Dim sTerms As String = "terms " & Guid.NewGuid().ToString("N")
        Dim id1 As Integer = AddTerms(sTerms & " one", 1), id2 As Integer = AddTerms(sTerms & " two", 2), id3 As Integer = AddTerms(sTerms & " kept", 1)
        Dim client As New SiteClient
        client.Login()
        ' Two key_m parameters select two rows at once; the kept row shares the same terms prefix,
        ' so the page must pick rows by key, not by text.
        Dim sUrl As String = Page & "?key_m=" & id1 & "&key_m=" & id2
        Dim html As String = client.GetPage(sUrl)
        Assert.Contains(sTerms & " one", html)
        Assert.Contains(sTerms & " two", html)
        Assert.Contains("<div>Arabic</div>", html) ' LanguageID 2 by its name
        Assert.DoesNotContain(sTerms & " kept", html)
        ' Posts to the same URL with the hidden fields the page rendered, as a browser submitting
        ' the confirm form would.
        client.PostForm(sUrl, FormFields(html))
        Assert.EndsWith("/admin/CompanyTermsDictionarylist.aspx", client.LastUrl)
        Assert.False(RowExists(id1) OrElse RowExists(id2))
        Assert.True(RowExists(id3))
        Assert.Contains("<p class=""ewSuccessMessage"">Delete succeeded</p>", client.GetPage("blankpage.aspx"))
    End Sub

    <Fact>
    Public Sub KeyOfNoRowReturnsToTheList()
        Dim client As New SiteClient
        client.Login()
        ' The row is created and then deleted so its id is real but no longer present, instead of
        ' guessing an unused number.
        Dim iMissing As Integer = AddTerms("deleted before the post", 1)
        SiteClient.Execute("DELETE FROM [dbo].[CompanyTermsDictionary] WHERE [DictionaryID] = @p0", iMissing)
        ' Posts straight to the page without loading it first, carrying the delete action and the
        ' stale key.
        client.PostForm(Page, New Dictionary(Of String, String) From {{"a_delete", "D"}, {"key_m", iMissing.ToString()}})
        Assert.EndsWith("/admin/CompanyTermsDictionarylist.aspx", client.LastUrl)
        Dim html As String = client.GetPage("blankpage.aspx")
        Assert.Contains("No records found", html)
        Assert.DoesNotContain("Delete succeeded", html)
    End Sub

    <Fact>
    Public Sub UserWithoutDeleteRightDeletesNothing()
        Dim id As Integer = AddTerms("kept without the right", 1)
        ' The mask 8 Or 32 (40) is passed, and the test expects it to lack the delete right.
        Dim client As SiteClient = SiteClient.UserWithRights("CompanyTermsDictionary", 8 Or 32)
        ' The key is sent both in the query string and as key_m; either way the row must remain.
        client.PostForm(Page & "?DictionaryID=" & id, New Dictionary(Of String, String) From {{"a_delete", "D"}, {"key_m", id.ToString()}})
        Assert.EndsWith("/admin/CompanyTermsDictionarylist.aspx", client.LastUrl)
        Assert.True(RowExists(id))
    End Sub
End Class

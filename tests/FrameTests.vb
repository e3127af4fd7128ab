'
' Sign-in and blank page (the frame every page runs in)
'
Public Class FrameTests

    <Fact>
    Public Sub SignedOutUserSignsInAndReturnsToThePage()
        Dim client As New SiteClient
        ' A signed-out request for a protected page is redirected to login.aspx.
        client.GetPage("UserTypeadd.aspx")
        Assert.EndsWith("/admin/login.aspx", client.LastUrl)
        ' Posts the credentials directly, and after signing in the site returns to the page first
        ' asked for, the add form.
        Dim html As String = client.PostForm("login.aspx", New Dictionary(Of String, String) From {{"username", "admin"}, {"password", "admin"}})
        Assert.EndsWith("/admin/UserTypeadd.aspx", client.LastUrl)
        Assert.Contains("name=""x_UserTypeName""", html)
    End Sub

    <Fact>
    Public Sub WrongPasswordIsRefused()
        Dim client As New SiteClient
        Dim html As String = client.Login("admin", "wrong")
        Assert.EndsWith("/admin/login.aspx", client.LastUrl)
        Assert.Contains("Incorrect user ID or password", html)
        ' The failed sign-in gave no session, so the protected page still redirects.
        client.GetPage("UserTypeadd.aspx")
        Assert.EndsWith("/admin/login.aspx", client.LastUrl)
    End Sub

    <Fact>
    Public Sub BlankPageShowsAQueuedMessageOnce()
        Dim client As New SiteClient
        client.Login()
        ' The blank page must show the queued message inside the frame with its menu.
        client.GetPage("UserTypeadd.aspx?UserTypeID=999999") ' queues "No records found"
        Dim html As String = client.GetPage("blankpage.aspx")
        Assert.Contains("class=""ewMenu""", html)
        Assert.Contains("<p class=""ewErrorMessage"">No records found</p>", html)
        ' The second visit no longer holds the message, so a message is shown only once.
        Assert.DoesNotContain("No records found", client.GetPage("blankpage.aspx"))
    End Sub
End Class

Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class login
        Inherits Global.login

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/login.aspx"
        End Sub

        Private Sub __BuildControlContent(ByVal __ctrl As System.Web.UI.Control)
            ' The placeholder's children are never built; its render delegate writes the whole
            ' form directly.
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __RenderContent))
        End Sub

        Private Sub __RenderContent(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write("<p class=""aspnetmaker ewTitle"">" & Language.Phrase("Login") & "</p>" & vbCrLf)
            login_page.ShowMessage()
            ' The form posts back to login.aspx itself, with fields named username and password.
            __w.Write("<form name=""flogin"" id=""flogin"" action=""login.aspx"" method=""post"">" & vbCrLf & "<table class=""ewTable"">" & vbCrLf)
            ' The user name is echoed back HTML-encoded so a failed attempt keeps it, while the
            ' password input is never prefilled.
            __w.Write("<tr><td>" & Language.Phrase("Username") & "</td><td><input type=""text"" name=""username"" id=""username"" size=""20"" value=""" & ew_HtmlEncode(login_page.Username) & """ /></td></tr>" & vbCrLf)
            __w.Write("<tr><td>" & Language.Phrase("Password") & "</td><td><input type=""password"" name=""password"" id=""password"" size=""20"" /></td></tr>" & vbCrLf)
            __w.Write("</table>" & vbCrLf & "<input type=""submit"" name=""btnSubmit"" id=""btnSubmit"" value=""" & ew_BtnCaption(Language.Phrase("Login")) & """ />" & vbCrLf & "</form>" & vbCrLf)
        End Sub

        Private Sub __BuildControlTree(ByVal __ctrl As login)
            __ctrl.CodePage = 65001
            ' The master page is set before the content template is added. The template is
            ' registered under the key Content, which masterpage_master looks up to fill its
            ' placeholder.
            __ctrl.MasterPageFile = "masterpage.master"
            Me.InitializeCulture()
            Me.AddContentTemplate("Content", New System.Web.UI.CompiledTemplateBuilder(New System.Web.UI.BuildTemplateMethod(AddressOf __BuildControlContent)))
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' The tree is built right after the base setup, so master page, code page and culture
            ' are fixed before the rest of the page lifecycle runs.
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace

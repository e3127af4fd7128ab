Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class ewmenu_ascx
        Inherits Global.ewmenu

        Public Sub New()
            ' Relative links written by the control resolve against this app-relative path, so it
            ' has to name the admin folder the menu is served from.
            Me.AppRelativeVirtualPath = "~/admin/ewmenu.ascx"
        End Sub

        Private Sub __Render(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write("<ul class=""ewMenu"">" & vbCrLf)
            ' Each row is a pair of link target and caption. The targets are relative, so they
            ' resolve against the folder of the page being shown. A new menu entry is one more
            ' pair.
            Dim arItems(,) As String = {{"blankpage.aspx", "Home"}, {"UserTypeadd.aspx", "Add User Type"}, {"TransportCompanyadd.aspx", "Add Transport Company"}, {"BookingClientsadd.aspx", "Add Booking Client"}, {"CompanyDictionaryadd.aspx", "Add Company Dictionary Entry"}, {"CompanyFAQDictionaryadd.aspx", "Add FAQ Dictionary Entry"}, {"ApplicationDetailslist.aspx", "Application Details"}}
            ' GetUpperBound(0) is the last row index, so with 7 pairs the loop runs i = 0 to 6.
            For i As Integer = 0 To arItems.GetUpperBound(0)
                __w.Write("<li><a href=""" & arItems(i, 0) & """>" & arItems(i, 1) & "</a></li>" & vbCrLf)
            Next
            __w.Write("</ul>" & vbCrLf)
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            ' All output comes from __Render, so the menu writes its list without any child
            ' controls.
            Me.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __Render))
        End Sub
    End Class
End Namespace

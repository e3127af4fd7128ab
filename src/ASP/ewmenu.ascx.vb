Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class ewmenu_ascx
        Inherits Global.ewmenu

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/ewmenu.ascx"
        End Sub

        Private Sub __Render(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write("<ul class=""ewMenu"">" & vbCrLf)
            For Each sPage As String In New String() {"blankpage", "UserTypeadd", "TransportCompanyadd", "BookingClientsadd", "CompanyDictionaryadd", "CompanyFAQDictionaryadd", "ApplicationDetailslist"}
                __w.Write("<li><a href=""" & sPage & ".aspx"">" & sPage & "</a></li>" & vbCrLf)
            Next
            __w.Write("</ul>" & vbCrLf)
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            Me.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __Render))
        End Sub
    End Class
End Namespace

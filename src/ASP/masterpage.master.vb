Namespace ASP

    <System.Runtime.CompilerServices.CompilerGlobalScope()>
    Public Class masterpage_master
        Inherits Global.masterpage

        Public Sub New()
            Me.AppRelativeVirtualPath = "~/admin/masterpage.master"
            Me.ContentPlaceHolders.Add("content")
        End Sub

        Private Sub __BuildControlTree(ByVal __ctrl As masterpage)
            Dim menu As New ewmenu_ascx()
            ' The menu is initialized against the hosting page so it takes part in the same
            ' request as the page.
            menu.InitializeAsUserControl(Me.Page)
            menu.ID = "ewmenu"
            Dim content As New System.Web.UI.WebControls.ContentPlaceHolder()
            content.ID = "Content"
            ' When the content page registered a template under the key Content (login does), it
            ' is instantiated into the placeholder. Otherwise the placeholder stays empty.
            If Me.ContentTemplates IsNot Nothing AndAlso Me.ContentTemplates("Content") IsNot Nothing Then
                CType(Me.ContentTemplates("Content"), System.Web.UI.ITemplate).InstantiateIn(content)
            End If
            Dim parser As System.Web.UI.IParserAccessor = __ctrl
            ' The order matters: __Render reaches the children by index, the menu at 0 and the
            ' content at 1.
            parser.AddParsedSubObject(menu)
            parser.AddParsedSubObject(content)
            __ctrl.SetRenderMethodDelegate(New System.Web.UI.RenderMethod(AddressOf __Render))
        End Sub

        Private Sub __Render(ByVal __w As System.Web.UI.HtmlTextWriter, ByVal parameterContainer As System.Web.UI.Control)
            __w.Write("<!DOCTYPE html>" & vbCrLf & "<html>" & vbCrLf & "<head>" & vbCrLf & "<meta http-equiv=""Content-Type"" content=""text/html; charset=utf-8"" />" & vbCrLf & "<title>Travel System Centralized</title>" & vbCrLf)
            __w.Write("<script type=""text/javascript"" src=""ckeditor/ckeditor.js""></script>" & vbCrLf & "<script type=""text/javascript"" src=""js/ew.js""></script>" & vbCrLf & "</head>" & vbCrLf & "<body>" & vbCrLf & "<table class=""ewLayout"" cellspacing=""0""><tr>" & vbCrLf)
            ' The menu column is written only while gsExport is empty. During an export the output
            ' holds just the content column.
            If AspNetMaker9_Travel_System_Centralized.ew_Empty(gsExport) Then
                __w.Write("<td class=""ewMenuColumn"" valign=""top"">" & vbCrLf)
                ' Controls(0) is the menu control, added first when the tree was built.
                parameterContainer.Controls(0).RenderControl(__w)
                __w.Write("</td>" & vbCrLf)
            End If
            __w.Write("<td class=""ewContentColumn"" valign=""top"">" & vbCrLf)
            ' Controls(1) is the placeholder holding the content page's own output.
            parameterContainer.Controls(1).RenderControl(__w)
            __w.Write("</td>" & vbCrLf & "</tr></table>" & vbCrLf & "</body>" & vbCrLf & "</html>" & vbCrLf)
        End Sub

        Protected Overrides Sub FrameworkInitialize()
            MyBase.FrameworkInitialize()
            __BuildControlTree(Me)
        End Sub
    End Class
End Namespace
